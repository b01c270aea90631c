' Wraps one PortalTrackingModel record for data binding. Each stored column is exposed as a
' property, along with derived _Label, _Visible and _ToolTip properties, plus _Formatted for the
' timestamp, that the UI binds to. Setters write straight into the held model, raise change
' notifications, and push the modified flag to the item, the model and, when attached, the owning
' PortalTrackingViewModelCollection. GetItemAsync fetches the model by key through
' PortalTrackingProxy and then runs the base loading hooks. SaveDataAsync wraps the proxy update
' between the before- and after-update user-code hooks, and most shared behaviour comes from
' ListModifyItemBaseViewModel.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
''' <summary>
''' ViewModel class for model PortalTrackingModel
''' </summary>
Public Class PortalTrackingViewModel


    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Typed view of the base class's ParentListCollection, converted on return. It is Nothing for
    ''' a standalone item, which is why RootViewModel checks it and why the setters only touch it
    ''' when Attached is set. The constructor can only leave Attached set with a non-null
    ''' collection, because attaching dereferences it.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As PortalTrackingViewModelCollection
        Get
            Return MyBase.ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed access to ItemModelBase, the one model instance that every column property below reads
    ''' and writes. Replacing it, as GetItemAsync does, changes what all of them report at once, and
    ''' no notifications are raised from here.
    ''' </summary>
    Public Shadows Property ItemModel As PortalTrackingModel
        Get
            Return ItemModelBase
        End Get
        Set(value As PortalTrackingModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Properties"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the BrowserFamily column of tblPortalTracking
    ''' with a 100-character limit. The setter itself neither checks nor trims the length, so that
    ''' limit is left to whatever reads the attribute.
    ''' </summary>
    <VSEditor("tblPortalTracking", "BrowserFamily", MaxLength:=100)> _
    Public Property BrowserFamily() As String
        Get
            ' Design mode returns a fixed placeholder so a designer surface shows text without any
            ' model. At run time a missing model yields Nothing instead.
            If Bootstrapper.IsDesignMode Then Return "(BrowserFamily Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.BrowserFamily
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this column can be set to an empty string
            ' but never back to Nothing through the setter. The same guard appears on every string
            ' column in this class.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    ' Captured before ChangePropertyValue runs, so PropertyModified below receives
                    ' the value as it was before this assignment.
                    Dim OldValue As String = ItemModel.BrowserFamily
                    ' The Boolean result of ChangePropertyValue only gates the BrowserFamily
                    ' notification. The modified marks that follow run on every non-Nothing
                    ' assignment while a model is present, even when the new value equals the old
                    ' one.
                    If ChangePropertyValue(Of String)(ItemModel.BrowserFamily, value, "BrowserFamily") Then
                        RaisePropertyChanged("BrowserFamily")
                    End If
                    ItemModel.MarkAsModified()
                    ' Only an attached item reports its edit to the parent collection; a
                    ' standalone item keeps the modified flag to itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    ' Every column passes True here, together with its own name and the value
                    ' captured before the change.
                    Me.PropertyModified(Of String)(NameOf(BrowserFamily), OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills UserDefinedCaption by reference and returns True when a user-defined
    ''' caption exists. Otherwise the language lookup keyed by the property name is used, with
    ''' 'Browser Family' as its default text.
    ''' </summary>
    Public ReadOnly Property BrowserFamily_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(BrowserFamily), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(BrowserFamily), "Browser Family")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    ''' <summary>
    ''' Visibility is resolved in a fixed order. An explicit Hide or Show from
    ''' UserCodeCheckVisibility wins, Notspecified defers to the current view mode, and any other
    ''' enum value hides the field.
    ''' </summary>
    Public ReadOnly Property BrowserFamily_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(BrowserFamily))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            ' In XperiosView mode an empty value hides the field, while every
                            ' other mode shows it. VB's = operator treats Nothing and an empty
                            ' string as equal, so a missing model, whose getter returns Nothing,
                            ' hides it too.
                            If Me.BrowserFamily = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' Any enum value other than the three handled ones falls here and hides the
                    ' field, so a new member defaults to hidden until it is handled explicitly.
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A user-defined tooltip wins unless it is empty. The fallback key is the property name plus
    ''' '_ToolTip', for example 'BrowserFamily_ToolTip', with 'Enter Browser Family' as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property BrowserFamily_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(BrowserFamily))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(BrowserFamily) & "_ToolTip", "Enter Browser Family")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' No MaxLength is given because this column is an Integer. For the same reason the setter has
    ''' no Nothing guard, since an Integer cannot be Nothing.
    ''' </summary>
    <VSEditor("tblPortalTracking", "DurationSeconds")> _
    Public Property DurationSeconds() As Integer
        Get
            ' Design mode shows 1. Without a model, Return Nothing gives the Integer default, 0.
            If Bootstrapper.IsDesignMode Then Return 1
            If Not ItemModel Is Nothing Then Return ItemModel.DurationSeconds
            Return Nothing
        End Get
        Set(value As Integer)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Integer = ItemModel.DurationSeconds
                If ChangePropertyValue(Of Integer)(ItemModel.DurationSeconds, value, "DurationSeconds") Then
                    RaisePropertyChanged("DurationSeconds")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Integer)(NameOf(DurationSeconds), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property DurationSeconds_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(DurationSeconds), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(DurationSeconds), "Duration Seconds")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property DurationSeconds_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(DurationSeconds))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            ' In XperiosView mode a duration of 0 hides the field, so a record
                            ' holding 0 seconds looks the same as an item with no model loaded.
                            ' Edit modes still show it.
                            If Me.DurationSeconds = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DurationSeconds_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(DurationSeconds))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(DurationSeconds) & "_ToolTip", "Enter Duration Seconds")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Bound to the IPAddress column with a 50-character limit, the shortest of the string columns.
    ''' The setter follows the same guarded pattern as BrowserFamily.
    ''' </summary>
    <VSEditor("tblPortalTracking", "IPAddress", MaxLength:=50)> _
    Public Property IPAddress() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(IPAddress Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.IPAddress
            Return Nothing
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue As String = ItemModel.IPAddress
                    If ChangePropertyValue(Of String)(ItemModel.IPAddress, value, "IPAddress") Then
                        RaisePropertyChanged("IPAddress")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)(NameOf(IPAddress), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property IPAddress_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(IPAddress), UserDefinedCaption) Then
                ' Unlike the other captions, the fallback text here is the property name itself,
                ' with no space inserted.
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(IPAddress), "IPAddress")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property IPAddress_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(IPAddress))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            If Me.IPAddress = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IPAddress_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(IPAddress))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(IPAddress) & "_ToolTip", "Enter IPAddress")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Boolean column. With no model, the getter's Nothing becomes False, the same value design
    ''' mode shows, so an unloaded item reads as not mobile.
    ''' </summary>
    <VSEditor("tblPortalTracking", "IsMobile")> _
    Public Property IsMobile() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If Not ItemModel Is Nothing Then Return ItemModel.IsMobile
            Return Nothing
        End Get
        Set(value As Boolean)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Boolean = ItemModel.IsMobile
                If ChangePropertyValue(Of Boolean)(ItemModel.IsMobile, value, "IsMobile") Then
                    RaisePropertyChanged("IsMobile")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Boolean)(NameOf(IsMobile), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property IsMobile_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(IsMobile), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(IsMobile), "Is Mobile")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property IsMobile_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(IsMobile))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This branch has only Case Else, so when user code gives no ruling the flag
                    ' is shown in every view mode, including XperiosView. Unlike an empty string
                    ' or a zero elsewhere, a False value is never treated as empty.
                    Select Case ViewMode
                    Case Else
                        Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IsMobile_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(IsMobile))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(IsMobile) & "_ToolTip", "Enter Is Mobile")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Bound to the OperatingSystem column with a 100-character limit, matching BrowserFamily and
    ''' SessionID. The limit is not enforced by the setter.
    ''' </summary>
    <VSEditor("tblPortalTracking", "OperatingSystem", MaxLength:=100)> _
    Public Property OperatingSystem() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OperatingSystem Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.OperatingSystem
            Return Nothing
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue As String = ItemModel.OperatingSystem
                    If ChangePropertyValue(Of String)(ItemModel.OperatingSystem, value, "OperatingSystem") Then
                        RaisePropertyChanged("OperatingSystem")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)(NameOf(OperatingSystem), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property OperatingSystem_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(OperatingSystem), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(OperatingSystem), "Operating System")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property OperatingSystem_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(OperatingSystem))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            If Me.OperatingSystem = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OperatingSystem_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(OperatingSystem))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(OperatingSystem) & "_ToolTip", "Enter Operating System")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Bound to the PageUrl column with a 255-character limit, like ReferrerUrl and UserAgent. The
    ''' setter ignores Nothing but accepts any other string unchanged.
    ''' </summary>
    <VSEditor("tblPortalTracking", "PageUrl", MaxLength:=255)> _
    Public Property PageUrl() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PageUrl Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.PageUrl
            Return Nothing
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue As String = ItemModel.PageUrl
                    If ChangePropertyValue(Of String)(ItemModel.PageUrl, value, "PageUrl") Then
                        RaisePropertyChanged("PageUrl")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)(NameOf(PageUrl), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PageUrl_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(PageUrl), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(PageUrl), "Page Url")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property PageUrl_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(PageUrl))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            If Me.PageUrl = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PageUrl_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(PageUrl))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(PageUrl) & "_ToolTip", "Enter Page Url")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' This Guid is the record's key. The parameterless GetItemAsync reloads using whatever this
    ''' property currently returns, so changing it redirects the next reload.
    ''' </summary>
    <VSEditor("tblPortalTracking", "PortalTracking")> _
    Public Property PortalTracking() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then Return ItemModel.PortalTracking
            Return Nothing
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid = ItemModel.PortalTracking
                If ChangePropertyValue(Of Guid)(ItemModel.PortalTracking, value, "PortalTracking") Then
                    RaisePropertyChanged("PortalTracking")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)(NameOf(PortalTracking), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PortalTracking_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(PortalTracking), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(PortalTracking), "Portal Tracking")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property PortalTracking_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(PortalTracking))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user-code ruling this key is shown in every view mode, because no
                    ' emptiness test is made for it anywhere.
                    Select Case ViewMode
                    Case Else
                        Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PortalTracking_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(PortalTracking))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(PortalTracking) & "_ToolTip", "Enter Portal Tracking")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Bound to the ReferrerUrl column with a 255-character limit. It follows the same
    ''' Nothing-ignoring setter pattern as the other string columns.
    ''' </summary>
    <VSEditor("tblPortalTracking", "ReferrerUrl", MaxLength:=255)> _
    Public Property ReferrerUrl() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReferrerUrl Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.ReferrerUrl
            Return Nothing
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue As String = ItemModel.ReferrerUrl
                    If ChangePropertyValue(Of String)(ItemModel.ReferrerUrl, value, "ReferrerUrl") Then
                        RaisePropertyChanged("ReferrerUrl")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)(NameOf(ReferrerUrl), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ReferrerUrl_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(ReferrerUrl), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(ReferrerUrl), "Referrer Url")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property ReferrerUrl_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(ReferrerUrl))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            If Me.ReferrerUrl = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReferrerUrl_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(ReferrerUrl))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(ReferrerUrl) & "_ToolTip", "Enter Referrer Url")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Nullable Guid column. A missing model and a model holding no value both read as Nothing, and
    ''' that is what SchoolbleID_IsChecked and SchoolbleID_Visible test through HasValue.
    ''' </summary>
    <VSEditor("tblPortalTracking", "SchoolbleID")> _
    Public Property SchoolbleID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If Not ItemModel Is Nothing Then
                ' HasValue is checked so that a model holding no link returns Nothing explicitly,
                ' giving the same result as having no model at all.
                If ItemModel.SchoolbleID.HasValue Then Return ItemModel.SchoolbleID
            End If
            Return Nothing
        End Get
        Set(value As Guid?)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Guid? = ItemModel.SchoolbleID
                If ChangePropertyValue(Of Guid?)(ItemModel.SchoolbleID, value, "SchoolbleID") Then
                    RaisePropertyChanged("SchoolbleID")
                    ' Visibility is re-announced together with the value because
                    ' SchoolbleID_Visible depends on HasValue in XperiosView mode. Without it, a
                    ' binding would keep the old visibility after the link is set or cleared.
                    RaisePropertyChanged("SchoolbleID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid?)(NameOf(SchoolbleID), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolbleID_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(SchoolbleID), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(SchoolbleID), "Schoolble ID")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of whether a SchoolbleID is present. Unticking assigns Nothing through the
    ''' SchoolbleID setter. Ticking with no value held also reassigns Nothing, and that assignment
    ''' still goes through the setter's modified marking when a model is present.
    ''' </summary>
    Public Property SchoolbleID_IsChecked() As Boolean
        Get
            Return Me.SchoolbleID.HasValue
        End Get
        Set(value As Boolean)
            ' Recorded before any assignment, so PropertyModified reports the checkbox state from
            ' before this call.
            Dim OldValue As Boolean = Me.SchoolbleID.HasValue
            If Not value Then
                ' Assigning through the property rather than the model runs the full SchoolbleID
                ' setter. Clearing therefore marks the item, model and attached collection as
                ' modified, and raises SchoolbleID and SchoolbleID_Visible when the value actually
                ' changes.
                SchoolbleID = Nothing
            Else
                ' Ticking keeps the stored link; only an empty box stays empty.
                If Not Me.SchoolbleID.HasValue Then SchoolbleID = Nothing
            End If
            ' Both notifications are raised on every assignment, whether or not the checkbox state
            ' changed.
            RaisePropertyChanged("SchoolbleID_IsChecked")
            RaisePropertyChanged("SchoolbleID_Visible")
            Me.PropertyModified(Of Boolean)(NameOf(SchoolbleID_IsChecked), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property SchoolbleID_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(SchoolbleID))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            ' In XperiosView mode an absent link hides the field, matching the
                            ' unticked state that SchoolbleID_IsChecked reports.
                            If Not Me.SchoolbleID.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SchoolbleID_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(SchoolbleID))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(SchoolbleID) & "_ToolTip", "Enter Schoolble ID")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Bound to the SessionID column with a 100-character limit. It follows the same setter and
    ''' visibility pattern as BrowserFamily.
    ''' </summary>
    <VSEditor("tblPortalTracking", "SessionID", MaxLength:=100)> _
    Public Property SessionID() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SessionID Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.SessionID
            Return Nothing
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue As String = ItemModel.SessionID
                    If ChangePropertyValue(Of String)(ItemModel.SessionID, value, "SessionID") Then
                        RaisePropertyChanged("SessionID")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)(NameOf(SessionID), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SessionID_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(SessionID), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(SessionID), "Session ID")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property SessionID_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(SessionID))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            If Me.SessionID = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SessionID_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(SessionID))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(SessionID) & "_ToolTip", "Enter Session ID")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property


    ''' <summary>
    ''' Bound to the UserAgent column with a 255-character limit. It follows the same guarded setter
    ''' and empty-hides-in-view-mode rule as the other string columns.
    ''' </summary>
    <VSEditor("tblPortalTracking", "UserAgent", MaxLength:=255)> _
    Public Property UserAgent() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UserAgent Value)"
            If Not ItemModel Is Nothing Then Return ItemModel.UserAgent
            Return Nothing
        End Get
        Set(value As String)
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldValue As String = ItemModel.UserAgent
                    If ChangePropertyValue(Of String)(ItemModel.UserAgent, value, "UserAgent") Then
                        RaisePropertyChanged("UserAgent")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    Me.PropertyModified(Of String)(NameOf(UserAgent), OldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property UserAgent_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(UserAgent), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(UserAgent), "User Agent")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property UserAgent_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(UserAgent))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            If Me.UserAgent = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property UserAgent_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(UserAgent))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(UserAgent) & "_ToolTip", "Enter User Agent")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the whole display text by reference. Otherwise the
    ''' timestamp is formatted as dd-MMM-yy under the current UI culture, giving a two-digit day,
    ''' that culture's abbreviated month name and a two-digit year, with the time of day dropped.
    ''' </summary>
    Public ReadOnly Property VisitTimestamp_Formatted() As String
        Get
            Dim UserDefinedFormat As String = ""
            If Not UserGetFormattedValue(NameOf(VisitTimestamp), UserDefinedFormat) Then _
                UserDefinedFormat = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VisitTimestamp)
            Return UserDefinedFormat
        End Get
    End Property


    <VSEditor("tblPortalTracking", "VisitTimestamp")> _
    Public Property VisitTimestamp() As Date
        Get
            ' Design mode returns a string literal that VB converts to a Date. With no model,
            ' Nothing becomes Date.MinValue, which VisitTimestamp_Visible treats as empty.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            If Not ItemModel Is Nothing Then Return ItemModel.VisitTimestamp
            Return Nothing
        End Get
        Set(value As Date)
            If Not ItemModel Is Nothing Then
                Dim OldValue As Date = ItemModel.VisitTimestamp
                If ChangePropertyValue(Of Date)(ItemModel.VisitTimestamp, value, "VisitTimestamp") Then
                    RaisePropertyChanged("VisitTimestamp")
                    ' The formatted text is derived from this value, so it is re-announced
                    ' together with it whenever ChangePropertyValue reports a change.
                    RaisePropertyChanged("VisitTimestamp_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Date)(NameOf(VisitTimestamp), OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VisitTimestamp_Label As String
        Get
            Dim UserDefinedCaption As String = ""
            If Not UserGetLabelDsc(NameOf(VisitTimestamp), UserDefinedCaption) Then
                UserDefinedCaption = XperiosLanguage.GetLanguageString(NameOf(VisitTimestamp), "Visit Timestamp")
            End If
            Return UserDefinedCaption
        End Get
    End Property
    Public ReadOnly Property VisitTimestamp_Visible() As Boolean
        Get
            Dim Visible As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility(NameOf(VisitTimestamp))
            Select Case Visible
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewModeType.XperiosView
                            ' Comparing with Nothing tests for Date.MinValue, the value an unset
                            ' timestamp or a missing model produces, so such an item hides the
                            ' field in XperiosView mode.
                            If Me.VisitTimestamp = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisitTimestamp_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(VisitTimestamp))
            If UserDefinedToolTip = "" Then
                Return XperiosLanguage.GetLanguageString(NameOf(VisitTimestamp) & "_ToolTip", "Enter Visit Timestamp")
            Else
                Return UserDefinedToolTip
            End If
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection, so every item in one collection shares that collection's
    ''' root. A standalone item reports none.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property


#End Region

#Region "Constructor"
    ''' <summary>
    ''' Fills the base state first: the collection, its ParentViewModel, the model, the LK view
    ''' model and the flags. The ?. operator leaves ParentViewModel as Nothing when no collection is
    ''' passed. Attach needs a non-null collection, because the item then adds itself to VmList;
    ''' with Attach False the collection may be Nothing.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As PortalTrackingViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        MyBase.ParentListCollection = ParentCollection
        MyBase.ParentViewModel = ParentCollection?.ParentViewModel
        MyBase.ItemModelBase = ItemModel
        MyBase.LKViewModel = LKViewModel
        MyBase.Attached = Attach
        MyBase.ComplexViewModel = ComplexViewModel
        If Attach Then
            ' Added after the base fields are assigned but before InitialiseViewModel runs, so the
            ' collection already lists the item during initialisation.
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "PortalTrackings"
        InitialiseViewModel()
    End Sub

#End Region


#Region "Methods"

    ''' <summary>
    ''' Fetches only when no model is held. With a model already present it makes no server call and
    ''' returns a newly constructed ServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Reloads by the current PortalTracking key and passes the dependants mask through to the ID
    ''' overload unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await Me.GetItemAsync(Me.PortalTracking, IncludeDependantsMask)
    End Function

    'Override GetItemAsync(ByVal ID As ID_TYPE) to initialise properties
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the base first, ahead of the update check and every later step.
        MyBase.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no reload is needed, a new reply is returned
        ' without touching the server, the lookups or the held model.
        If Not Await Me.UpdateRequiredAsync Then
            Return New ServerReplyContext
        End If

        ' Lookups are loaded here only for a standalone item; an item inside a collection skips
        ' this step. For this class LoadLookupsAsync has nothing to fetch and reports True.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        MyBase.BeforeGetItem()
        ' A fresh PortalTrackingProxy is created for each call, using the base UseMaster setting
        ' and False as its second argument.
        Dim GetItemModelReply As ServerModelReplyContext(Of PortalTrackingModel) = Await New PortalTrackingProxy(UseMaster, False).GetPortalTrackingModelAsync(ID)
        If GetItemModelReply.Success Then
            ' A successful call that returns no model is turned into a failure whose error names
            ' the ID. Callers can then test Success alone instead of also checking the model.
            If GetItemModelReply.Model Is Nothing Then
                GetItemModelReply.ResultInformation = ""
                GetItemModelReply.Success = False
                GetItemModelReply.ErrorContext = New ErrorContext(String.Format("PortalTracking with ID {0} not found", ID), "", "")
            Else
                ' The new model replaces the old one before the linked-table and after-get hooks
                ' run, so those hooks work on the freshly loaded record.
                Me.ItemModel = GetItemModelReply.Model
                Dim lk As ServerReplyContext = Await LoadLinkedTablesAsync()
                Dim Reply As ServerReplyContext = Await Me.AfterGetItemAsync
                ' Modified is cleared last, after the hooks, so property assignments made during
                ' loading do not leave the freshly fetched item flagged as edited.
                Me.Modified = False
            End If
        End If
        ' On a failed fetch the held model is left as it was, and the failure reply is converted
        ' and returned.
        Return GetItemModelReply.ToServerReplyContext
    End Function


    ''' <summary>
    ''' This record has no linked tables, so this method completes at once with a new reply.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function
    ''' <summary>
    ''' GetItemAsync calls this after assigning the model. Here it does no work and returns a new
    ''' reply immediately.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function


    ''' <summary>
    ''' Runs three stages in order, each only if the previous reply succeeded:
    ''' BeforeUpdateUserCodeAsync, the proxy update of the held model, then
    ''' AfterUpdateUserCodeAsync. Modified is cleared only when all three succeed. Otherwise the
    ''' first failing reply is returned and the item stays flagged as modified.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If Reply.Success Then
            Reply = Await New PortalTrackingProxy(UseMaster, False).UpdatePortalTrackingModelAsync(Me.ItemModel)
        End If
        If Reply.Success Then
            Reply = Await Me.AfterUpdateUserCodeAsync
            If Reply.Success Then Modified = False
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Nothing is fetched here: the flag is set and True is returned, which GetItemAsync writes
    ''' back into LookupsLoaded for a standalone item.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Me.LookupsLoaded = True
        Return Await Task.FromResult(Of Boolean)(True)
    End Function

#End Region


End Class
