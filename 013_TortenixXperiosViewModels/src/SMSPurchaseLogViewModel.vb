' Wraps one SMS purchase log record in a bindable view model that the UI reads and edits. Each
' editable field has a matching label, visibility and tooltip property, and each setter writes
' into the model, raises change notifications, flags the model, the item and (when attached) the
' parent collection as modified, and records the old value. Read-only UserID_ fields come from the
' user lookup entry held in UserID_UserLK. The user lookup list is shared from the parent
' collection when there is one, and otherwise loaded by LoadLookupsAsync, which GetItemAsync calls
' only for a detached item. Loading and saving go through SMSPurchaseLogProxy, and a save runs the
' before-update hook, the proxy update and the after-update hook in that order.
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class SMSPurchaseLogViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Lookup list kept on the item itself; the UserLK getter returns it only when the item has no
    ''' parent collection, and otherwise returns the collection's list.
    ''' </summary>
    Private m_UserLK As List(Of LKUserViewModel)
    Private m_UserID_UserLK As LKUserViewModel

    ''' <summary>
    ''' Re-exposes the base ParentListCollection under the concrete collection type. It is Nothing
    ''' for an item built without a collection, which RootViewModel and the UserLK getter check
    ''' before use.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As SMSPurchaseLogViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase. Every data property reads and writes through it, and each
    ''' treats a Nothing model as an empty record instead of throwing.
    ''' </summary>
    Public Shadows Property ItemModel As SMSPurchaseLogModel
        Get
            Return ItemModelBase
        End Get
        Set(value As SMSPurchaseLogModel)
            ItemModelBase = value
        End Set
    End Property

#Region "Properties"

    ''' <summary>
    ''' In design mode the getter returns a fixed placeholder, and with no model loaded it returns
    ''' 0. Example: changing 5 to 8 captures 5 as savedValue, notifies NoOfMsgs and then calls
    ''' PropertyModified("NoOfMsgs", 5, True).
    ''' </summary>
    <VSEditor("tblSMSPurchaseLog", "NoOfMsgs")>
    Public Property NoOfMsgs As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.NoOfMsgs
                Else
                    Return 0
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' With no model loaded the assignment is dropped silently: nothing is notified or
            ' flagged.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the old
                ' value and not the new one.
                Dim savedValue = ItemModel.NoOfMsgs
                ' Change notification is raised only when ChangePropertyValue reports a change,
                ' but the modified flags below are set on every assignment, including one that
                ' repeats the current value.
                If ChangePropertyValue(ItemModel.NoOfMsgs, value, "NoOfMsgs") Then
                    RaisePropertyChanged("NoOfMsgs")
                End If

                ItemModel.MarkAsModified()
                ' The parent collection is flagged only when Attached is True, as set from the
                ' constructor's Attach argument; a detached item marks only itself and its model.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                ' Item-level flag set in addition to the model's own MarkAsModified; SaveDataAsync
                ' clears it only after a fully successful save, and GetItemAsync clears it after a
                ' load.
                Modified = True
                PropertyModified("NoOfMsgs", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property NoOfMsgs_Label As String
        Get
            Dim LabelText As String = ""

            ' UserGetLabelDsc fills LabelText and returns True when a user-defined label exists;
            ' otherwise the language string keyed by the field name is used, with the English text
            ' as its fallback.
            If Not UserGetLabelDsc("NoOfMsgs", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("NoOfMsgs", "No Of Msgs")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property NoOfMsgs_Visible As Boolean
        Get
            ' An explicit Hide or Show from UserCodeCheckVisibility wins. When nothing is
            ' specified, the field is hidden only in AllDetail view mode and only if it holds 0.
            ' Any other enum value hides the field.
            Select Case UserCodeCheckVisibility("NoOfMsgs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        ' Example: in AllDetail mode a record with 0 messages hides the field and
                        ' one with 3 shows it; in any other view mode both are shown.
                        If NoOfMsgs = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NoOfMsgs_ToolTip As String
        Get
            ' A user-defined tooltip overrides the localised default.
            Dim ToolTip As String = UserDefinedToolTip("NoOfMsgs")
            ' In VB an = "" test is also True for Nothing, so a missing user tooltip falls back to
            ' the language string as well.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("NoOfMsgs_ToolTip", "Enter No Of Msgs")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Otherwise the date is formatted as a two-digit
    ''' day, an abbreviated month name and a two-digit year, with the month name taken from the
    ''' current thread's UI culture rather than its formatting culture.
    ''' </summary>
    Public Shadows ReadOnly Property PurchaseDateTime_Formatted As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetFormattedValue("PurchaseDateTime", ReturnValue) Then
                ReturnValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PurchaseDateTime)
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The design-mode branch returns a fixed placeholder date. Returning Nothing from a Date
    ''' getter yields the default Date value, not a null, and that default is what
    ''' PurchaseDateTime_Visible compares against.
    ''' </summary>
    <VSEditor("tblSMSPurchaseLog", "PurchaseDateTime")>
    Public Shadows Property PurchaseDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PurchaseDateTime
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Date)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.PurchaseDateTime
                If ChangePropertyValue(ItemModel.PurchaseDateTime, value, "PurchaseDateTime") Then
                    RaisePropertyChanged("PurchaseDateTime")
                    ' The formatted text is derived from this value, so it is notified alongside
                    ' it to keep bound displays in step.
                    RaisePropertyChanged("PurchaseDateTime_Formatted")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PurchaseDateTime", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PurchaseDateTime_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("PurchaseDateTime", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("PurchaseDateTime", "Purchase Date Time")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property PurchaseDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        ' Nothing here means the default Date, so a record with no model or an
                        ' unset date is hidden in AllDetail mode, following the same rule as
                        ' NoOfMsgs_Visible.
                        If PurchaseDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PurchaseDateTime_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PurchaseDateTime")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PurchaseDateTime_ToolTip", "Enter Purchase Date Time")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Neither accessor below checks the string against the MaxLength given in the attribute; the
    ''' getter returns a placeholder text in design mode and Nothing when no model is loaded.
    ''' </summary>
    <VSEditor("tblSMSPurchaseLog", "PurchaseOrderNo", MaxLength:=100)>
    Public Property PurchaseOrderNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PurchaseOrderNo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PurchaseOrderNo
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored entirely and leaves the value and all modified flags
            ' untouched, while an empty string is stored and flagged like any other value.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim savedValue = ItemModel.PurchaseOrderNo
                    If ChangePropertyValue(ItemModel.PurchaseOrderNo, value, "PurchaseOrderNo") Then
                        RaisePropertyChanged("PurchaseOrderNo")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("PurchaseOrderNo", savedValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PurchaseOrderNo_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("PurchaseOrderNo", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("PurchaseOrderNo", "Purchase Order No")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property PurchaseOrderNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PurchaseOrderNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        ' VB string = treats Nothing and "" as equal, so both a missing and an
                        ' empty order number hide the field in AllDetail mode.
                        If PurchaseOrderNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PurchaseOrderNo_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PurchaseOrderNo")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PurchaseOrderNo_ToolTip", "Enter Purchase Order No")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' TransID is the key the parameterless GetItemAsync fetches by. It comes from the loaded
    ''' model, and design mode returns a fixed placeholder Guid.
    ''' </summary>
    <VSEditor("tblSMSPurchaseLog", "TransID")>
    Public Property TransID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TransID
                Else
                    ' Nothing converts to the default Guid because this property is a value type.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.TransID
                If ChangePropertyValue(ItemModel.TransID, value, "TransID") Then
                    RaisePropertyChanged("TransID")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TransID", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TransID_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("TransID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property TransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode has only a Case Else branch, so with no user rule the key is shown
                    ' in every view mode, even when it holds the default value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TransID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("TransID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("TransID_ToolTip", "Enter Trans ID")
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblSMSPurchaseLog", "UserID")>
    Public Property UserID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.UserID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim savedValue = ItemModel.UserID
                If ChangePropertyValue(ItemModel.UserID, value, "UserID") Then
                    RaisePropertyChanged("UserID")
                    ' A UserID change also raises a notification under the UserID_UserIDLK name,
                    ' so bindings that use that name re-read.
                    RaisePropertyChanged("UserID_UserIDLK")
                End If

                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("UserID", savedValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property UserID_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("UserID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection; a detached item has no root and returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Stores the parent, model, lookup view model and flags before InitialiseViewModel runs, so
    ''' initialisation sees a complete item. ParentViewModel uses ?. so a Nothing collection is
    ''' accepted, but Attach must then be False, because attaching dereferences the collection to
    ''' add this item to VmList.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As SMSPurchaseLogViewModelCollection, ByVal Attach As Boolean, ByVal ItemModel As IBaseModel, Optional ByVal LKViewModel As ILKBaseViewModel = Nothing, Optional ByVal ComplexViewModel As Boolean = False)
        ' Set first because the ParentCollection property used further down reads
        ' ParentListCollection.
        ParentListCollection = ParentCollection
        ParentViewModel = ParentCollection?.ParentViewModel
        ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "SMSPurchaseLogs"
        InitialiseViewModel()
    End Sub

#End Region

#Region "Lookups"

    ''' <summary>
    ''' The getter prefers the parent collection's list, so all items in one collection read the
    ''' same lookup. The setter writes only m_UserLK, and it raises a notification named User only
    ''' when ChangePropertyValue reports a change.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.UserLK
            Else
                Return m_UserLK
            End If
        End Get
        Set(ByVal value As List(Of LKUserViewModel))
            If ChangePropertyValue(m_UserLK, value, "") Then
                RaisePropertyChanged("User")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Takes the list from GetAvailableLK when it yields one and copies it with ToList. Otherwise
    ''' it filters UserLK through FilterLookup under the "User" key. With neither source it returns
    ''' Nothing, which bound controls must tolerate.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            Dim LKList = GetAvailableLK(Of LKUserViewModel)()
            If LKList IsNot Nothing Then
                Return LKList.ToList()
            Else
                If UserLK IsNot Nothing Then
                    Return FilterLookup(Of LKUserViewModel)("User", UserLK)
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

#End Region

#Region "Linked Properties"

    ''' <summary>
    ''' Linked fields are read-only views of the lookup entry in UserID_UserLK. The ?. operator
    ''' makes each one Nothing when no entry is present, and design mode returns a placeholder text
    ''' instead.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property UserID_EmailSignature As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmailSignature Value)"
            Else
                Return UserID_UserLK?.EmailSignature
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_EmailSignature", LabelText) Then
                ' The user-defined label is looked up under the prefixed UserID_ name, while the
                ' language key is the bare field name without that prefix.
                LabelText = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_EmailSignature = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property UserID_LicenceAllocated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(..., False) turns the Nothing produced by a missing lookup entry into False.
                Return If(UserID_UserLK?.LicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_LicenceAllocated_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_LicenceAllocated", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with TransID, the only ViewMode branch is Case Else, so the flag is shown
                    ' unless a user rule hides it; a False value never hides it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property UserID_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Theme Value)"
            Else
                Return UserID_UserLK?.Theme
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_Theme", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_Theme = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property UserID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return UserID_UserLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_WorkEmail", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_WorkEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property UserID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return UserID_UserLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_Email", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property UserID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return UserID_UserLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_Title", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property UserID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return UserID_UserLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_FirstName", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property UserID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return UserID_UserLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_LastName", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property UserID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return UserID_UserLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_Mobile1", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        If UserID_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the text fields this value is nullable, so the visibility check below tests HasValue
    ''' rather than comparing with an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property UserID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return UserID_UserLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_ZendevioContactID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.AllDetail Then
                        ' A missing lookup entry also gives Nothing, so in AllDetail mode the
                        ' field is hidden both when no user entry is present and when the entry
                        ' holds no value.
                        If Not UserID_ZendevioContactID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property UserID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(UserID_UserLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property UserID_BlockAllCommunication_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_BlockAllCommunication", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID_Archive_Label As String
        Get
            Dim LabelText As String = ""

            If Not UserGetLabelDsc("UserID_Archive", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelText
        End Get
    End Property

    ''' <summary>
    ''' Follows the same user-rule-first pattern as the other linked fields; with no rule the field
    ''' is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Events Routines"

    ''' <summary>
    ''' Fetches only when no model is held. If one is already loaded, it returns a new reply at once
    ''' without contacting the server, so repeated calls cost nothing.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Reloads by the current TransID, which is read from the loaded model, and passes the
    ''' dependants mask through unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(TransID, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' The load proceeds in this order: record the dependants mask, let UpdateRequiredAsync stop
    ''' the fetch, load lookups if this item stands alone, call BeforeGetItem, fetch through the
    ''' proxy, then install the model and run the linked-table and after-get hooks.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim GetItemReply As ServerModelReplyContext(Of SMSPurchaseLogModel)
        ' Stored before the fetch so that hooks run during this load can read which dependants
        ' were requested.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the current model is kept and a new reply is returned
        ' without any server call.
        If Await UpdateRequiredAsync() = False Then
            Return New ServerReplyContext
        End If

        ' Only a detached item loads its own lookups; an item in a collection reads UserLK from
        ' the collection, so loading here would repeat the request once per row.
        If ParentCollection Is Nothing Then
            If Not LookupsLoaded Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
        End If

        BeforeGetItem()

        ' A new proxy is created for each call, with UseMaster passed through unchanged.
        GetItemReply = Await New SMSPurchaseLogProxy(UseMaster, False).GetSMSPurchaseLogModelAsync(ID)
        If GetItemReply.Success Then
            ' A successful call with no model means the ID matched no record. It is turned into a
            ' failed reply carrying a not-found message that includes the ID, and the current
            ' model is left unchanged.
            If GetItemReply.Model Is Nothing Then
                GetItemReply.ResultInformation = ""
                GetItemReply.Success = False
                GetItemReply.ErrorContext = New ErrorContext(String.Format("SMSPurchaseLog with ID {0} not found", ID), "", "")
                Return GetItemReply.ToServerReplyContext
            End If

            ' Installed before the linked-table and after-get hooks run, because both work on the
            ' newly loaded record.
            ItemModel = GetItemReply.Model

            Dim LoadLinkedContext = Await LoadLinkedTablesAsync()
            Dim AfterContext = Await AfterGetItemAsync()
            ' Cleared last, so any modified flag set during the load does not leave a freshly
            ' fetched item marked as edited.
            Modified = False
        End If
        ' On a failed proxy call the reply is passed through as is, and the previous model stays
        ' in place.
        Return GetItemReply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Both linked-table methods complete at once with a new reply and load nothing, so the call to
    ''' LoadLinkedTablesAsync in GetItemAsync does no work for this record.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Runs the before-update user code, the proxy update of ItemModel and the after-update user
    ''' code in that order. It stops at the first reply that is not successful and returns it.
    ''' Modified is cleared only when all three succeed, so a failed save keeps the item flagged as
    ''' edited.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim returnValue As ServerReplyContext

        returnValue = Await BeforeUpdateUserCodeAsync()
        If returnValue.Success Then
            returnValue = Await New SMSPurchaseLogProxy(UseMaster, False).UpdateSMSPurchaseLogModelAsync(ItemModel)
            If returnValue.Success Then
                returnValue = Await AfterUpdateUserCodeAsync()
                If returnValue.Success Then
                    Modified = False
                End If
            End If
        End If
        Return returnValue
    End Function

#End Region

    ''' <summary>
    ''' Loads the user lookup once per item. The flag is set before the first await, so a second
    ''' call made while the request is pending skips the load instead of issuing it again.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of this method continue without the captured
            ' synchronization context, so the assignments and notifications below may run off the
            ' UI thread.
            Dim UserLKReply = Await New UserProxy(UseMaster, False).UserLookupAsync("").ConfigureAwait(False)
            Dim lkUser As List(Of LKUserViewModel) = New List(Of LKUserViewModel)
            ' A failed request still leaves UserLK as an empty list rather than Nothing, so
            ' AvailableUserLK then filters an empty list.
            If UserLKReply.Success Then
                ' Each lookup record is wrapped in its own LKUserViewModel through LKUserModel,
                ' building a fresh list that replaces the previous one as a whole.
                For Each DataModel In UserLKReply.ModelList
                    lkUser.Add(New LKUserViewModel With {.LKUserModel = DataModel})
                Next
                UserLK = lkUser
            Else
                UserLK = New List(Of LKUserViewModel)
            End If
            ' Notifies the dependent names so bindings re-read the filtered lookup list and the
            ' displayed user after the list changes.
            RaisePropertyChanged("AvailableUserLK")
            RaisePropertyChanged("UserID_DisplayName")

        End If

        ' Called on every invocation, including when the lookups were already loaded, and the
        ' method returns True whether or not the request succeeded.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function

End Class
