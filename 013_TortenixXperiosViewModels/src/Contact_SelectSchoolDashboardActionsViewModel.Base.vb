' Wraps one Contact_SelectSchoolDashboardActionsModel row as a list item view model whose data
' properties read and write through ItemModel, and return placeholder values in design mode. Each
' data setter pushes the value into the model, raises change notices, and flags the model, the
' item and, when attached, the parent collection as modified. Companion _Label, _Visible and
' _ToolTip properties supply display text and visibility, and fall back to defaults when the user
' hooks give nothing. The constructor links the item to its parent
' Contact_SelectSchoolDashboardActionsViewModelCollection, can add it to that collection's VmList,
' and then initialises it. Two child collections, for diary and SLA rows, hang off each item.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Public Class Contact_SelectSchoolDashboardActionsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Backing store for the diary child collection; it is read and replaced only through the
    ''' public property further down.
    ''' </summary>
    Private m_Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection As Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection
    ''' <summary>
    ''' Backing store for the SLA child collection, used the same way as the diary one.
    ''' </summary>
    Private m_Contact_SelectSchoolDashboardActions_SLAViewModelCollection As Contact_SelectSchoolDashboardActions_SLAViewModelCollection

    ''' <summary>
    ''' Typed view of ParentListCollection; CType gives Nothing when no parent is linked and throws
    ''' if the parent is a different collection type.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Contact_SelectSchoolDashboardActionsViewModelCollection
        Get
            Return CType(ParentListCollection, Contact_SelectSchoolDashboardActionsViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed access to ItemModelBase; the getter's CType throws if ItemModelBase holds a model of
    ''' another type, and gives Nothing when no model is bound.
    ''' </summary>
    Public Property ItemModel As Contact_SelectSchoolDashboardActionsModel
        Get
            Return CType(ItemModelBase, Contact_SelectSchoolDashboardActionsModel)
        End Get
        Set(value As Contact_SelectSchoolDashboardActionsModel)
            ItemModelBase = value
        End Set
    End Property


    <VSEditor("", "ContactID")>
    Public Property ContactID As Guid?
        Get
            'Return Key Even in design Mode to allow referential relationships to work 
            If Bootstrapper.IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no bound model the key reads as Nothing, so an unbound item behaves like one
            ' with no contact.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.ContactID.HasValue = False Then Return Nothing
            Return ItemModel.ContactID
        End Get
        Set(value As Guid?)
            ' Writes to an unbound item are dropped silently, with no notices and no modification
            ' flags.
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.ContactID
            ' Notices fire only when ChangePropertyValue reports a change; ContactID_Visible is
            ' refreshed as well because its answer depends on whether ContactID has a value.
            If ChangePropertyValue(ItemModel.ContactID, value, NameOf(ContactID)) = True Then
                RaisePropertyChanged(NameOf(ContactID))
                RaisePropertyChanged("ContactID_Visible")
            End If
            ' These steps run on every write that gets past the guard, even when the value is
            ' unchanged, so assigning the same ContactID again still marks the model, the item and
            ' an attached parent as modified.
            ItemModel.MarkAsModified()
            ' Only an attached item passes the modified flag up to ParentCollection; a detached
            ' item changes only its own state.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            ' oldValue was captured before the write, so PropertyModified receives the previous
            ' ContactID and not the new one.
            PropertyModified(NameOf(ContactID), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim LabelString As String = ""
            ' When UserGetLabelDsc reports no user label, the language string for key ContactID is
            ' used, with default text Contact ID.
            If UserGetLabelDsc(NameOf(ContactID), LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelString
        End Get
    End Property

    ''' <summary>
    ''' Checkbox bound to whether ContactID has a value. Setting False clears ContactID through its
    ''' setter, which also flags everything modified. Setting True leaves the value alone, so with
    ''' no ContactID the getter still returns False afterwards.
    ''' </summary>
    Public Property ContactID_IsChecked As Boolean
        Get
            Return ContactID.HasValue
        End Get
        Set(value As Boolean)
            ' Checked state is read before any clearing, so PropertyModified gets the state as it
            ' was before this write.
            Dim oldvalue = ContactID.HasValue
            If value = False Then
                ContactID = Nothing
            End If
            RaisePropertyChanged("ContactID_IsChecked")
            RaisePropertyChanged("ContactID_Visible")
            PropertyModified(NameOf(ContactID_IsChecked), oldvalue, True)
        End Set
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides. In the nulls-with-checks mode, any view mode other
            ' than Normal shows the field, and Normal mode hides it when ContactID is empty.
            ' Explicit True or False results are used as they stand, and any other result hides
            ' the field.
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnDataDicAllowNullsWithChecks
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Normal Then Return True
                    If Me.ContactID.HasValue = False Then Return False
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim ToolTipString = UserDefinedToolTip(NameOf(ContactID))
            ' An empty user tooltip falls back to the fixed text Enter ContactID.
            If ToolTipString = "" Then ToolTipString = "Enter ContactID"
            Return ToolTipString
        End Get
    End Property


    <VSEditor("", "DDAccountName", MaxLength:=1)>
    Public Property DDAccountName As String
        Get
            'Return Key Even in design Mode to allow referential relationships to work 
            If Bootstrapper.IsDesignMode() Then Return "(DDAccountName Value)"
            ' An unbound item reads Nothing, while design mode reads the parenthesised
            ' placeholder.
            If ItemModel Is Nothing Then Return (Nothing)
            Return ItemModel.DDAccountName
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the field cannot be set to Nothing through this
            ' property; an empty string is accepted and stored.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DDAccountName
            If ChangePropertyValue(ItemModel.DDAccountName, value, NameOf(DDAccountName)) = True Then
                RaisePropertyChanged(NameOf(DDAccountName))
            End If
            ItemModel.MarkAsModified()
            ' Same modification cascade as ContactID: it runs on every write that reaches it,
            ' whether or not the value changed.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DDAccountName), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDAccountName_Label As String
        Get
            Dim LabelString As String = ""
            ' Falls back to language key DDAccountName with default text DDAccount Name when no
            ' user label exists.
            If UserGetLabelDsc(NameOf(DDAccountName), LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAccountName))
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnDataDicAllowNullsWithChecks
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Normal Then Return True
                    ' VB string equality treats Nothing as equal to "", so in Normal mode a model
                    ' value of either Nothing or "" hides the field.
                    If Me.DDAccountName = "" Then Return False
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDAccountName_ToolTip As String
        Get
            Dim ToolTipString = UserDefinedToolTip(NameOf(DDAccountName))
            ' An empty user tooltip becomes Enter DDAccountName.
            If ToolTipString = "" Then ToolTipString = "Enter DDAccountName"
            Return ToolTipString
        End Get
    End Property


    <VSEditor("", "DDAccountNo", MaxLength:=1)>
    Public Property DDAccountNo As String
        Get
            'Return Key Even in design Mode to allow referential relationships to work 
            If Bootstrapper.IsDesignMode() Then Return "(DDAccountNo Value)"
            ' Reads Nothing when unbound; design mode shows a parenthesised placeholder instead.
            If ItemModel Is Nothing Then Return (Nothing)
            Return ItemModel.DDAccountNo
        End Get
        Set(value As String)
            ' Nothing is ignored here as well, so clearing the account number needs an empty
            ' string.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DDAccountNo
            If ChangePropertyValue(ItemModel.DDAccountNo, value, NameOf(DDAccountNo)) = True Then
                RaisePropertyChanged(NameOf(DDAccountNo))
            End If
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only for an attached item.
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DDAccountNo), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDAccountNo_Label As String
        Get
            Dim LabelString As String = ""
            If UserGetLabelDsc(NameOf(DDAccountNo), LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnDataDicAllowNullsWithChecks
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Normal Then Return True
                    ' Nothing and "" both count as empty, so either hides the account number in
                    ' Normal mode.
                    If Me.DDAccountNo = "" Then Return False
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_ToolTip As String
        Get
            Dim ToolTipString = UserDefinedToolTip(NameOf(DDAccountNo))
            If ToolTipString = "" Then ToolTipString = "Enter DDAccountNo"
            Return ToolTipString
        End Get
    End Property


    <VSEditor("", "DDAmount")>
    Public Property DDAmount As Integer
        Get
            'Return Key Even in design Mode to allow referential relationships to work 
            If Bootstrapper.IsDesignMode() Then Return 1
            ' A non-nullable integer, so an unbound item reads 0 and design mode reads 1.
            If ItemModel Is Nothing Then Return (0)
            Return ItemModel.DDAmount
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Return
            ' The old amount is kept for PropertyModified before the model is overwritten.
            Dim oldValue = ItemModel.DDAmount
            If ChangePropertyValue(ItemModel.DDAmount, value, NameOf(DDAmount)) = True Then
                RaisePropertyChanged(NameOf(DDAmount))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DDAmount), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDAmount_Label As String
        Get
            Dim LabelString As String = ""
            If UserGetLabelDsc(NameOf(DDAmount), LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnDataDicAllowNullsWithChecks
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Normal Then Return True
                    ' Zero counts as empty: in Normal mode DDAmount = 0 hides the field, while 25
                    ' shows it. Other view modes always show it.
                    If Me.DDAmount = 0 Then Return False
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDAmount_ToolTip As String
        Get
            Dim ToolTipString = UserDefinedToolTip(NameOf(DDAmount))
            If ToolTipString = "" Then ToolTipString = "Enter DDAmount"
            Return ToolTipString
        End Get
    End Property


    <VSEditor("", "DDSortCode", MaxLength:=1)>
    Public Property DDSortCode As String
        Get
            'Return Key Even in design Mode to allow referential relationships to work 
            If Bootstrapper.IsDesignMode() Then Return "(DDSortCode Value)"
            ' Unbound items read Nothing; design mode reads a parenthesised placeholder.
            If ItemModel Is Nothing Then Return (Nothing)
            Return ItemModel.DDSortCode
        End Get
        Set(value As String)
            ' As with the other text fields, Nothing is rejected and "" is stored.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DDSortCode
            If ChangePropertyValue(ItemModel.DDSortCode, value, NameOf(DDSortCode)) = True Then
                RaisePropertyChanged(NameOf(DDSortCode))
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DDSortCode), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDSortCode_Label As String
        Get
            Dim LabelString As String = ""
            If UserGetLabelDsc(NameOf(DDSortCode), LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return LabelString
        End Get
    End Property

    Public ReadOnly Property DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDSortCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnDataDicAllowNullsWithChecks
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Normal Then Return True
                    ' A sort code of Nothing or "" hides the field in Normal mode, because VB
                    ' string comparison treats the two as equal.
                    If Me.DDSortCode = "" Then Return False
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDSortCode_ToolTip As String
        Get
            Dim ToolTipString = UserDefinedToolTip(NameOf(DDSortCode))
            If ToolTipString = "" Then ToolTipString = "Enter DDSortCode"
            Return ToolTipString
        End Get
    End Property


    <VSEditor("", "DDStartDate")>
    Public Property DDStartDate As Integer?
        Get
            'Return Key Even in design Mode to allow referential relationships to work 
            If Bootstrapper.IsDesignMode() Then Return 1
            ' Nullable integer taken straight from the model; an unbound item reads Nothing and
            ' design mode reads 1.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.DDStartDate.HasValue = False Then Return Nothing
            Return ItemModel.DDStartDate
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then Return
            Dim oldValue = ItemModel.DDStartDate
            ' On a reported change, DDStartDate_Visible is refreshed too, since visibility depends
            ' on this value.
            If ChangePropertyValue(ItemModel.DDStartDate, value, NameOf(DDStartDate)) = True Then
                RaisePropertyChanged(NameOf(DDStartDate))
                RaisePropertyChanged("DDStartDate_Visible")
            End If
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(NameOf(DDStartDate), oldValue, True)
        End Set
    End Property

    Public ReadOnly Property DDStartDate_Label As String
        Get
            Dim LabelString As String = ""
            If UserGetLabelDsc(NameOf(DDStartDate), LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return LabelString
        End Get
    End Property

    ''' <summary>
    ''' Works like ContactID_IsChecked. False clears DDStartDate through its setter, while True
    ''' leaves the value as it is, so the box stays unchecked while there is no start date.
    ''' </summary>
    Public Property DDStartDate_IsChecked As Boolean
        Get
            Return DDStartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldvalue = DDStartDate.HasValue
            If value = False Then
                DDStartDate = Nothing
            End If
            RaisePropertyChanged("DDStartDate_IsChecked")
            RaisePropertyChanged("DDStartDate_Visible")
            PropertyModified(NameOf(DDStartDate_IsChecked), oldvalue, True)
        End Set
    End Property
    Public ReadOnly Property DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDStartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnDataDicAllowNullsWithChecks
                    If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.Normal Then Return True
                    ' When a start date is present, 0 hides the field in Normal mode and any other
                    ' number shows it.
                    If Me.DDStartDate = 0 Then Return False
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDStartDate_ToolTip As String
        Get
            Dim ToolTipString = UserDefinedToolTip(NameOf(DDStartDate))
            ' An empty user tooltip falls back to Enter DDStartDate.
            If ToolTipString = "" Then ToolTipString = "Enter DDStartDate"
            Return ToolTipString
        End Get
    End Property


    Public Property Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection As Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection
        Get
            Return m_Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection
        End Get
        Set(value As Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection)
            ' A notice is raised only when ChangePropertyValue reports a new collection; unlike
            ' the data fields, replacing it sets no modified flags on the item, the model or the
            ' parent.
            If ChangePropertyValue(m_Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection, value, "") = True Then
                RaisePropertyChanged("Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection")
            End If
        End Set
    End Property
    Public Property Contact_SelectSchoolDashboardActions_SLAViewModelCollection As Contact_SelectSchoolDashboardActions_SLAViewModelCollection
        Get
            Return m_Contact_SelectSchoolDashboardActions_SLAViewModelCollection
        End Get
        Set(value As Contact_SelectSchoolDashboardActions_SLAViewModelCollection)
            ' Same as the diary collection: a notice on change, and no modification tracking.
            If ChangePropertyValue(m_Contact_SelectSchoolDashboardActions_SLAViewModelCollection, value, "") = True Then
                RaisePropertyChanged("Contact_SelectSchoolDashboardActions_SLAViewModelCollection")
            End If
        End Set
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Delegates to the parent collection, and gives Nothing for an item that has no parent
            ' linked.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Also delegates to the parent collection, and gives Nothing when there is no parent.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
    Public Sub New(ParentCollection As Contact_SelectSchoolDashboardActionsViewModelCollection, Attach As Boolean)
        ' Outside design mode the parent is linked, and Attach True also appends the item to the
        ' parent's VmList. In design mode neither happens. Both steps come before
        ' InitialiseViewModel and DefineMenuToolBar run.
        If Bootstrapper.IsDesignMode() = False Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "Contact_SelectSchoolDashboardActionss"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    'Design Mode ViewModel 
    Public Shared ReadOnly Property Contact_SelectSchoolDashboardActionsViewModel_DesignMode As Contact_SelectSchoolDashboardActionsViewModel
        Get
            ' When this runs in design mode, the constructor skips linking, so the new collection
            ' neither owns nor lists the item. Outside design mode the item is attached to that
            ' fresh collection. A blank model is then bound through ItemModelBase.
            Dim vm = New Contact_SelectSchoolDashboardActionsViewModel(New Contact_SelectSchoolDashboardActionsViewModelCollection, True)
            Dim ItemModel = New Contact_SelectSchoolDashboardActionsModel
            vm.ItemModelBase = ItemModel
            Return vm
        End Get
    End Property
End Class
