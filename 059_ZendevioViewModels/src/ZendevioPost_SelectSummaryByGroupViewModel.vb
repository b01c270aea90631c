' Wraps one row of a per-group post summary model and exposes its three fields to data binding:
' post date and time, post identifier and post name. Each field's getter reads through to the
' wrapped model, or returns a fixed sample in design mode. Each setter writes through
' ChangePropertyValue and then flags the model, the item and, when attached, the parent collection
' as modified. Companion _Label, _Visible and _ToolTip properties first ask user-override hooks
' and otherwise fall back to built-in defaults. Items are normally built by the collection, which
' passes itself to the constructor and then assigns ItemModel.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio
Imports System.Threading

Public Class ZendevioPost_SelectSummaryByGroupViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Shadows the base member with a typed cast of ParentListCollection. It is Nothing when no
    ''' collection was assigned, as with design-mode items.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection() As ZendevioPost_SelectSummaryByGroupViewModelCollection
        Get
            Return DirectCast(ParentListCollection, ZendevioPost_SelectSummaryByGroupViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase. The setter only stores the model and raises no change
    ''' notifications itself.
    ''' </summary>
    Public Shadows Property ItemModel() As Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel
        Get
            Return DirectCast(MyBase.ItemModelBase, Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel)
        End Get
        Set(value As Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property PostDateTime_Formatted() As String
        Get
            Dim PostDateTime_Formatted_Value As String = ""
            ' The user hook gets the first chance to supply the text, and the built-in format
            ' below is used only when the hook returns False.
            If UserGetFormattedValue("PostDateTime", PostDateTime_Formatted_Value) = False Then
                ' Uses the current UI culture, so the text is a two-digit day, the culture's
                ' abbreviated month name and a two-digit year.
                PostDateTime_Formatted_Value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PostDateTime)
            End If
            Return PostDateTime_Formatted_Value
        End Get
    End Property

    <VSEditor("tblZendevioPost", "PostDateTime")>
    Public Property PostDateTime() As DateTime
        Get
            Dim PostDateTime_return As DateTime
            ' In design mode a fixed sample is returned, so the designer can show a value without
            ' any model loaded.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    PostDateTime_return = ItemModel.PostDateTime
                Else
                    ' A new DateTime equals DateTime.MinValue, which PostDateTime_Visible treats
                    ' as "no value".
                    PostDateTime_return = New DateTime
                End If
                Return PostDateTime_return
            End If
        End Get
        Set(value As DateTime)
            ' When no model is attached, the assignment is silently dropped and nothing is
            ' flagged.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before the write so that PropertyModified can be given
                ' the previous value.
                Dim previousItemValue_PostDateTime = ItemModel.PostDateTime
                ' Notifications are raised only when ChangePropertyValue reports a change. The
                ' formatted text is also notified because it derives from this value.
                If ChangePropertyValue(ItemModel.PostDateTime, value, "PostDateTime") = True Then
                    Call RaisePropertyChanged("PostDateTime")
                    Call RaisePropertyChanged("PostDateTime_Formatted")
                End If
                ' The model, the item and the collection are flagged even when ChangePropertyValue
                ' reported no change.
                ItemModel.MarkAsModified()

                ' Items built with Attach False, or in design mode, leave the parent collection's
                ' Modified flag untouched.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("PostDateTime", previousItemValue_PostDateTime, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PostDateTime_Label() As String
        Get
            Dim PostDateTime_Label_Value = ""
            ' A user-supplied label wins. Otherwise a localized string keyed by the field name is
            ' used, with the English text as its default.
            If UserGetLabelDsc("PostDateTime", PostDateTime_Label_Value) = False Then
                PostDateTime_Label_Value = ZendevioLanguage.GetLanguageString("PostDateTime", "Post Date Time")
            End If
            Return PostDateTime_Label_Value
        End Get
    End Property

    Public ReadOnly Property PostDateTime_Visible() As Boolean
        Get
            ' ForceHide and ForceShow override everything. Automatic depends on the view mode, and
            ' any other result falls through to False below.
            Select Case UserCodeCheckVisibility("PostDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode an unset date is hidden. An item with no model returns
                        ' MinValue from the getter and gives False, while any real date gives
                        ' True.
                        Return If(PostDateTime = DateTime.MinValue, False, True)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PostDateTime_ToolTip() As String
        Get
            ' A blank user-defined tooltip falls back to a fixed prompt naming the field.
            Dim PostDateTime_ToolTip_Value As String = UserDefinedToolTip("PostDateTime")
            If PostDateTime_ToolTip_Value = "" Then
                PostDateTime_ToolTip_Value = "Enter PostDateTime"
            End If
            Return PostDateTime_ToolTip_Value
        End Get
    End Property

    <VSEditor("tblZendevioPost", "ZendevioPost")>
    Public Property ZendevioPost() As Guid
        Get
            ' The setter and the companion properties below follow the same pattern as
            ' PostDateTime.
            Dim ZendevioPost_return As Guid
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ZendevioPost_return = ItemModel.ZendevioPost
                Else
                    ' When there is no model, a default Guid is returned.
                    ZendevioPost_return = New Guid
                End If
                Return ZendevioPost_return
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim previousItemValue_ZendevioPost = ItemModel.ZendevioPost
                If ChangePropertyValue(ItemModel.ZendevioPost, value, "ZendevioPost") = True Then
                    Call RaisePropertyChanged("ZendevioPost")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ZendevioPost", previousItemValue_ZendevioPost, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioPost_Label() As String
        Get
            Dim ZendevioPost_Label_Value = ""
            If UserGetLabelDsc("ZendevioPost", ZendevioPost_Label_Value) = False Then
                ZendevioPost_Label_Value = ZendevioLanguage.GetLanguageString("ZendevioPost", "Zendevio Post")
            End If
            Return ZendevioPost_Label_Value
        End Get
    End Property

    Public ReadOnly Property ZendevioPost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPost")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic the identifier is shown in every view mode.
                    Select Case ViewMode
                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ZendevioPost_ToolTip() As String
        Get
            Dim ZendevioPost_ToolTip_Value As String = UserDefinedToolTip("ZendevioPost")
            If ZendevioPost_ToolTip_Value = "" Then
                ZendevioPost_ToolTip_Value = "Enter ZendevioPost"
            End If
            Return ZendevioPost_ToolTip_Value
        End Get
    End Property

    <VSEditor("tblZendevioPost", "ZendevioPostName", MaxLength:=100)>
    Public Property ZendevioPostName() As String
        Get
            Dim ZendevioPostName_return As String
            If Bootstrapper.IsDesignMode Then
                Return "(ZendevioPostName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    ZendevioPostName_return = ItemModel.ZendevioPostName
                Else
                    ' With no model the name is Nothing. VB's = "" comparison treats Nothing as
                    ' empty, so the read-only visibility check hides it.
                    ZendevioPostName_return = Nothing
                End If
                Return ZendevioPostName_return
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this setter can never clear the name to
            ' Nothing. An empty string still goes through.
            If value Is Nothing Then
                Return
            End If
            If ItemModel IsNot Nothing Then
                Dim previousItemValue_ZendevioPostName = ItemModel.ZendevioPostName
                If ChangePropertyValue(ItemModel.ZendevioPostName, value, "ZendevioPostName") = True Then
                    Call RaisePropertyChanged("ZendevioPostName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ZendevioPostName", previousItemValue_ZendevioPostName, True)

            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioPostName_Label() As String
        Get
            Dim ZendevioPostName_Label_Value = ""
            If UserGetLabelDsc("ZendevioPostName", ZendevioPostName_Label_Value) = False Then
                ZendevioPostName_Label_Value = ZendevioLanguage.GetLanguageString("ZendevioPostName", "Zendevio Post Name")
            End If
            Return ZendevioPostName_Label_Value
        End Get
    End Property

    Public ReadOnly Property ZendevioPostName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioPostName")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In read-only mode both an empty name and a Nothing name hide the field,
                        ' because VB string equality treats Nothing as "".
                        Return If(ZendevioPostName = "", False, True)
                    Else
                        Return True
                    End If

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ZendevioPostName_ToolTip() As String
        Get
            Dim ZendevioPostName_ToolTip_Value As String = UserDefinedToolTip("ZendevioPostName")
            If ZendevioPostName_ToolTip_Value = "" Then
                ZendevioPostName_ToolTip_Value = "Enter ZendevioPostName"
            End If
            Return ZendevioPostName_ToolTip_Value
        End Get
    End Property


    ''' <summary>
    ''' Delegates to the collection and returns Nothing when the item has no collection, as happens
    ''' for items created in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Outside design mode this stores the collection and the attach flag. With Attach True it
    ''' appends the item to VmList at once, before the caller assigns ItemModel. In design mode no
    ''' parent is stored, so Attached keeps its base value. ItemTypeDsc is set in both modes before
    ''' InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioPost_SelectSummaryByGroupViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "ZendevioPost_SelectSummaryByGroups"
        Call InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Designer sample: builds an item on a fresh empty collection and gives it a new, blank model
    ''' through ItemModelBase.
    ''' </summary>
    Public Overloads Shared ReadOnly Property ZendevioPost_SelectSummaryByGroupViewModel_DesignMode() As ZendevioPost_SelectSummaryByGroupViewModel
        Get
            Dim ZendevioPost_SelectSummaryByGroupViewModel_return As New ZendevioPost_SelectSummaryByGroupViewModel(New ZendevioPost_SelectSummaryByGroupViewModelCollection, True)
            Dim ItemModel As Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel = New Zendevio.Models.ZendevioPost_SelectSummaryByGroupModel()
            ZendevioPost_SelectSummaryByGroupViewModel_return.ItemModelBase = ItemModel
            Return ZendevioPost_SelectSummaryByGroupViewModel_return
        End Get
    End Property


End Class
