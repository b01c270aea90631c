' Exposes one contact-association record to the UI as bindable properties. Each field getter reads
' the typed model, or the lookup view model when no model is loaded. Each setter, unless a text
' field is given Nothing, writes the model, marks the model, the item and any attached parent
' collection as modified, and reports the change through PropertyModified. Matching _Label,
' _Visible and _ToolTip properties let user settings override each field's default caption,
' visibility and hint, while JobRole and Persona also get an _IsChecked switch that clears the
' value or picks the first available lookup entry. Lookup lists and parent view models come from
' the parent collection when one is set; the constructor assigns it before optionally adding the
' item to that collection's vmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Parent Collection ViewModels "

    ''' <summary>
    ''' Backing field for ParentCollection. Lookup lists, the parent record-card and container view
    ''' models, and the collection-level Modified flag are all reached through it.
    ''' </summary>
    Private m_ParentCollection As ContactAssociationViewModelCollection
    Public Overloads Property ParentCollection() As ContactAssociationViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ContactAssociationViewModelCollection)
            ' ChangePropertyValue is given an empty property name here, so the notification is
            ' raised by name on the next line. The base ParentListCollection is updated only when
            ' the value really changed, which keeps the typed collection and the base class's
            ' untyped reference pointing at the same object.
            If ChangePropertyValue(Of ContactAssociationViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

#End Region

#Region " Model "

    ''' <summary>
    ''' Typed view over the base class's ItemModelBase. Both names read and write the same stored
    ''' model, so code in the base class sees any model assigned here.
    ''' </summary>
    Public Shadows Property ItemModel() As Models.ContactAssociationModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As Models.ContactAssociationModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

#End Region

#Region " View Model UI Properties "

#Region " VisualStudioEditor properties "

    <VSEditor("tblContactAssociation", "ContactAssociation")>
    Public Property ContactAssociation() As Guid
        Get
            ' Values are read from three sources in turn. Design mode gets a fixed placeholder. A
            ' loaded model supplies the real value. When there is no model, the lookup view model
            ' is read by column name ("ID" for this property). Otherwise Nothing is returned.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactAssociation
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' The old value is captured before the write so that PropertyModified can be given
            ' both values. The setter reads ItemModel directly, so it assumes a model is loaded.
            Dim OldValue As Guid = ItemModel.ContactAssociation
            ' The change notification is raised only when ChangePropertyValue returns True. The
            ' modified flags below are still set when it returns False, so assigning the current
            ' value again also marks the record as modified.
            If ChangePropertyValue(Of Guid)(ItemModel.ContactAssociation, value, "ContactAssociation") Then RaisePropertyChanged("ContactAssociation")
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only while this item is attached. A detached item,
            ' created with Attach = False, records the change on itself alone.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("ContactAssociation", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactAssociation_Label() As String
        Get
            Dim sLabel As String = ""
            ' A user-defined label takes priority. When UserGetLabelDsc returns False, the caption
            ' comes from EnsembleViewModel.GetTextString using the field name as key and the given
            ' English text as the default.
            If Not UserGetLabelDsc("ContactAssociation", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ContactAssociation", "Contact Association")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ContactAssociation_Visible() As Boolean
        Get
            ' User visibility code decides first. Hidden gives False, Visible gives True, and
            ' Default gives True in every view mode for this field. Any other result gives False.
            Select Case UserCodeCheckVisibility("ContactAssociation")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactAssociation_ToolTip() As String
        Get
            ' A user-defined tooltip wins. An empty result falls back to a fixed "Enter <field>"
            ' hint.
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("ContactAssociation")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter ContactAssociation"
            End If
            Return sToolTipAttribute
        End Get
    End Property

    ''' <summary>
    ''' Same read order as ContactAssociation, but the lookup view model is read through its
    ''' "ContactID" column.
    ''' </summary>
    <VSEditor("tblContactAssociation", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of Guid)("ContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Same write sequence as the other setters: capture the old value, write and notify if
            ' it changed, mark the model, the attached collection and the item as modified, then
            ' report through PropertyModified.
            Dim OldValue As Guid = ItemModel.ContactID
            If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then RaisePropertyChanged("ContactID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("ContactID", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ContactID", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("ContactID")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter ContactID"
            End If
            Return sToolTipAttribute
        End Get
    End Property

    ''' <summary>
    ''' Same read order as ContactID, using the "ChildContactID" lookup column.
    ''' </summary>
    <VSEditor("tblContactAssociation", "ChildContactID")>
    Public Property ChildContactID() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ChildContactID
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of Guid)("ChildContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Same write sequence as ContactID. Here the association's second contact is stored.
            Dim OldValue As Guid = ItemModel.ChildContactID
            If ChangePropertyValue(Of Guid)(ItemModel.ChildContactID, value, "ChildContactID") Then RaisePropertyChanged("ChildContactID")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid)("ChildContactID", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ChildContactID_Label() As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("ChildContactID", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("ChildContactID", "Child Contact ID")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property ChildContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ChildContactID")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ChildContactID_ToolTip() As String
        Get
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("ChildContactID")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter ChildContactID"
            End If
            Return sToolTipAttribute
        End Get
    End Property

    ''' <summary>
    ''' Nullable field. When the model's JobRole has no value, the getter returns Nothing rather
    ''' than a Guid. That lets JobRole_IsChecked and JobRole_Visible treat "no job role" as a
    ''' distinct state.
    ''' </summary>
    <VSEditor("tblContactAssociation", "JobRole")>
    Public Property JobRole() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.JobRole.HasValue Then
                    Return ItemModel.JobRole
                Else
                    Return Nothing
                End If
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of Guid?)("JobRole")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Setting Nothing clears the job role. JobRole_IsChecked relies on this when the box
            ' is unchecked.
            Dim OldValue As Guid? = ItemModel.JobRole
            If ChangePropertyValue(Of Guid?)(ItemModel.JobRole, value, "JobRole") Then RaisePropertyChanged("JobRole")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("JobRole", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property JobRole_Label() As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("JobRole", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Checked means JobRole has a value. Unchecking clears it. Checking assigns the first entry of
    ''' AvailableJobRoleLK through JobRole_JobRoleLK. If the available list is Nothing or empty, a
    ''' message is shown instead and JobRole is left as it was, so the checkbox reads back
    ''' unchecked.
    ''' </summary>
    Public Property JobRole_IsChecked() As Boolean
        Get
            Return JobRole.HasValue
        End Get
        Set(value As Boolean)
            Dim bPrevState As Boolean = JobRole.HasValue
            If Not value Then
                JobRole = Nothing
            Else
                If AvailableJobRoleLK Is Nothing OrElse AvailableJobRoleLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & JobRole_Label, "No 'Job Roles' found. Please close this form and define at least one 'Job Role' in order to select this option")
                Else
                    JobRole_JobRoleLK = AvailableJobRoleLK(0)
                    RaisePropertyChanged("JobRole_JobRoleLK")
                End If
            End If
            ' Both notifications are needed because JobRole_Visible depends on JobRole.HasValue in
            ' View mode. Without them the checkbox and the field could show stale state.
            RaisePropertyChanged("JobRole_IsChecked")
            RaisePropertyChanged("JobRole_Visible")
            ' The change is reported under the pseudo-field name "JobRole_IsChecked", with the
            ' state before the change as the old value.
            PropertyModified(Of Boolean)("JobRole_IsChecked", bPrevState, True)
        End Set
    End Property
    Public ReadOnly Property JobRole_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    ' In View mode an empty optional field is hidden. For example, with Default
                    ' visibility and JobRole = Nothing, this returns False in View mode but True
                    ' in any other mode.
                    If ViewMode = ViewModeEnum.View Then
                        If Not JobRole.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobRole_ToolTip() As String
        Get
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("JobRole")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter JobRole"
            End If
            Return sToolTipAttribute
        End Get
    End Property

    ''' <summary>
    ''' Boolean field. Design mode and the case with no model and no lookup view model both give
    ''' False rather than Nothing.
    ''' </summary>
    <VSEditor("tblContactAssociation", "IsPrimaryContact")>
    Public Property IsPrimaryContact() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.IsPrimaryContact
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of Boolean)("IsPrimaryContact")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Same write sequence as the other setters. Here the primary-contact flag of the model
            ' is stored.
            Dim OldValue As Boolean = ItemModel.IsPrimaryContact
            If ChangePropertyValue(Of Boolean)(ItemModel.IsPrimaryContact, value, "IsPrimaryContact") Then RaisePropertyChanged("IsPrimaryContact")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Boolean)("IsPrimaryContact", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property IsPrimaryContact_Label() As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("IsPrimaryContact", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("IsPrimaryContact", "Is Primary Contact")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IsPrimaryContact")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact_ToolTip() As String
        Get
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("IsPrimaryContact")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter IsPrimaryContact"
            End If
            Return sToolTipAttribute
        End Get
    End Property

    ''' <summary>
    ''' Text field. The VSEditor attribute declares a maximum length of 100, but the setter shown
    ''' does not check it.
    ''' </summary>
    <VSEditor("tblContactAssociation", "JobTitle", MaxLength:=100)>
    Public Property JobTitle() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(JobTitle Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.JobTitle
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of String)("JobTitle")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely, so the stored title cannot be set to Nothing
            ' through this property. An empty string is still written and marks the record as
            ' modified.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.JobTitle
                If ChangePropertyValue(Of String)(ItemModel.JobTitle, value, "JobTitle") Then RaisePropertyChanged("JobTitle")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("JobTitle", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property JobTitle_Label() As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("JobTitle", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("JobTitle", "Job Title")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property JobTitle_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobTitle")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    ' In View mode the title is hidden when it is empty. VB's string comparison
                    ' treats Nothing as equal to "", so a missing title is hidden too.
                    If ViewMode = ViewModeEnum.View Then
                        If JobTitle = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobTitle_ToolTip() As String
        Get
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("JobTitle")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter JobTitle"
            End If
            Return sToolTipAttribute
        End Get
    End Property

    ''' <summary>
    ''' Nullable field handled like JobRole. A model value without HasValue is returned as Nothing;
    ''' otherwise the lookup view model is read through its "Persona" column.
    ''' </summary>
    <VSEditor("tblContactAssociation", "Persona")>
    Public Property Persona() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Persona.HasValue Then
                    Return ItemModel.Persona
                Else
                    Return Nothing
                End If
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of Guid?)("Persona")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Setting Nothing clears the persona. Persona_IsChecked uses this to uncheck.
            Dim OldValue As Guid? = ItemModel.Persona
            If ChangePropertyValue(Of Guid?)(ItemModel.Persona, value, "Persona") Then RaisePropertyChanged("Persona")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified(Of Guid?)("Persona", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property Persona_Label() As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Persona", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Persona", "Persona")
            End If
            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Mirrors JobRole_IsChecked. Checking picks the first entry of AvailablePersonaLK, or shows a
    ''' message when none exist and leaves Persona unchanged. Unchecking sets Persona to Nothing.
    ''' </summary>
    Public Property Persona_IsChecked() As Boolean
        Get
            Return Persona.HasValue
        End Get
        Set(value As Boolean)
            Dim bPrevState As Boolean = Persona.HasValue
            If Not value Then
                Persona = Nothing
            Else
                If AvailablePersonaLK Is Nothing OrElse AvailablePersonaLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & Persona_Label, "No 'Personas' found. Please close this form and define at least one 'Persona' in order to select this option")
                Else
                    Persona_PersonaLK = AvailablePersonaLK(0)
                    RaisePropertyChanged("Persona_PersonaLK")
                End If
            End If
            ' Persona_Visible depends on Persona.HasValue in View mode, so both notifications are
            ' raised together after the change.
            RaisePropertyChanged("Persona_IsChecked")
            RaisePropertyChanged("Persona_Visible")
            PropertyModified(Of Boolean)("Persona_IsChecked", bPrevState, True)
        End Set
    End Property
    Public ReadOnly Property Persona_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Persona")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    ' With Default visibility in View mode, a persona without a value is hidden.
                    ' In other modes it stays visible.
                    If ViewMode = ViewModeEnum.View Then
                        If Not Persona.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Persona_ToolTip() As String
        Get
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("Persona")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter Persona"
            End If
            Return sToolTipAttribute
        End Get
    End Property

    ''' <summary>
    ''' Free-text tags field. The attribute declares a maximum length of 4000, which the setter does
    ''' not enforce.
    ''' </summary>
    <VSEditor("tblContactAssociation", "Tags", MaxLength:=4000)>
    Public Property Tags() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            ElseIf LKContactAssociationViewModel IsNot Nothing Then
                Return LKContactAssociationViewModel.GetValue(Of String)("Tags")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' As with JobTitle, Nothing is ignored, while "" is written and flags the record as
            ' modified.
            If value IsNot Nothing Then
                Dim OldValue As String = ItemModel.Tags
                If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Tags", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Tags_Label() As String
        Get
            Dim sLabel As String = ""
            If Not UserGetLabelDsc("Tags", sLabel) Then
                sLabel = EnsembleViewModel.GetTextString("Tags", "Tags")
            End If
            Return sLabel
        End Get
    End Property
    Public ReadOnly Property Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Default
                    ' Empty or Nothing tags are hidden in View mode when visibility is Default.
                    If ViewMode = ViewModeEnum.View Then
                        If Tags = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Tags_ToolTip() As String
        Get
            Dim sToolTipAttribute As String = MyBase.UserDefinedToolTip("Tags")
            If sToolTipAttribute = "" Then
                sToolTipAttribute = "Enter Tags"
            End If
            Return sToolTipAttribute
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A positive user-configured width wins. Zero or a negative value falls back to 800. For
    ''' example, a setting of 0 gives 800 and 1024 gives 1024. UserGetFormWidth is called a second
    ''' time to return the value.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If MyBase.UserGetFormWidth() > 0 Then Return MyBase.UserGetFormWidth()
            Return 800
        End Get
    End Property

    ''' <summary>
    ''' Same rule for height: a positive user value is used as is, otherwise 440.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If MyBase.UserGetFormHeight() > 0 Then Return MyBase.UserGetFormHeight()
            Return 440
        End Get
    End Property

#End Region

#Region " Contact Association ViewModel "

    Private Property vmLK() As ObjectModel.ObservableCollection(Of ViewModels.ILKContactAssociationViewModel)

    ''' <summary>
    ''' Returns the base LKViewModel, which InitLookupViewModel fills with an
    ''' LKContactAssociationViewModel. The field getters fall back to this object by column name
    ''' when ItemModel is Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property LKContactAssociationViewModel() As LKContactAssociationViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the item has no parent collection. Otherwise the parent collection's own
    ''' record-card view model is passed through.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ParentRecordCardViewModel, passing through the collection's container view
    ''' model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The property setter is used rather than the field, so the base ParentListCollection is set
    ''' too. The collection must be assigned before the Add below, which goes through
    ''' Me.ParentCollection.
    ''' </summary>
    Public Sub New(ParentCollection As ContactAssociationViewModelCollection, Attach As Boolean)
        ' Setup the data context for this new View Model
        Me.ParentCollection = ParentCollection
        ' Attached controls whether later field edits also set ParentCollection.Modified.
        Me.Attached = Attach
        ' Only attached items join the collection's vmList. A detached item still keeps its
        ' ParentCollection reference, so lookup lists and parent view models still resolve through
        ' it.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ' Normal Initialisation
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Runs last in the constructor, after the parent and the attach state are known.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "ContactAssociations"
        ' Define Menu and ToolBar buttons for this view model
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' Creates a lookup view model with a new, empty LKContactAssociationModel and stores it in the
    ''' base LKViewModel, where LKContactAssociationViewModel reads it.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim NewView As New LKContactAssociationViewModel
        NewView.LKContactAssociationModel = New Models.LKContactAssociationModel
        LKViewModel = NewView
    End Sub

#End Region

#Region " ComboBox Collections "

    Public Shadows Property JobRoleLK() As List(Of LKJobRoleViewModel)
        Get
            ' The parent collection's list takes precedence, so attached and detached items that
            ' share a parent see one job-role list. The local field is used only when there is no
            ' parent.
            If (ParentCollection IsNot Nothing) Then Return ParentCollection.JobRoleLK
            Return m_JobRoleLK
        End Get
        Set(value As List(Of LKJobRoleViewModel))
            ' The setter writes only the local field. While ParentCollection is set, the getter
            ' keeps returning the parent's list, so an assignment here does not change what is
            ' read back. The "JobRole" notification lets bound controls refresh.
            If ChangePropertyValue(Of List(Of LKJobRoleViewModel))(m_JobRoleLK, value, "") Then
                RaisePropertyChanged("JobRole")
            End If
        End Set
    End Property
    Private m_JobRoleLK As List(Of LKJobRoleViewModel)
    Public ReadOnly Property AvailableJobRoleLK() As List(Of LKJobRoleViewModel)
        Get
            ' The base GetAvailableLK result wins when it is not Nothing. Otherwise non-archived
            ' entries of JobRoleLK are returned. For example, three job roles with one archived
            ' give a list of two. Nothing is returned when both sources are Nothing, which
            ' JobRole_IsChecked treats the same as an empty list.
            Dim oAvailableLK As IEnumerable(Of LKJobRoleViewModel) = MyBase.GetAvailableLK(Of LKJobRoleViewModel)()
            If oAvailableLK IsNot Nothing Then Return oAvailableLK.ToList
            If JobRoleLK IsNot Nothing Then
                Return JobRoleLK.Where(Function(i) Not i.Archive).ToList
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as JobRoleLK: the parent collection's persona list first, the local field
    ''' otherwise.
    ''' </summary>
    Public Shadows Property PersonaLK() As List(Of LKPersonaViewModel)
        Get
            If (ParentCollection IsNot Nothing) Then Return ParentCollection.PersonaLK
            Return m_PersonaLK
        End Get
        Set(value As List(Of LKPersonaViewModel))
            ' Only the local field is written. A change raises "Persona" so bound controls can
            ' refresh.
            If ChangePropertyValue(Of List(Of LKPersonaViewModel))(m_PersonaLK, value, "") Then
                RaisePropertyChanged("Persona")
            End If
        End Set
    End Property
    Private m_PersonaLK As List(Of LKPersonaViewModel)
    Public ReadOnly Property AvailablePersonaLK() As List(Of LKPersonaViewModel)
        Get
            ' Same selection as AvailableJobRoleLK. The base result comes first, otherwise the
            ' non-archived personas, otherwise Nothing.
            Dim oAvailableLK As IEnumerable(Of LKPersonaViewModel) = MyBase.GetAvailableLK(Of LKPersonaViewModel)()
            If oAvailableLK IsNot Nothing Then Return oAvailableLK.ToList
            If PersonaLK IsNot Nothing Then
                Return PersonaLK.Where(Function(i) Not i.Archive).ToList
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Parent collection's contact-tag list first, local field otherwise. Unlike the other lookup
    ''' setters, this one assigns directly without a change check or notification.
    ''' </summary>
    Public Shadows Property ContactTagLK() As List(Of LKContactTagViewModel)
        Get
            If (ParentCollection IsNot Nothing) Then Return ParentCollection.ContactTagLK
            Return m_ContactTagLK
        End Get
        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set
    End Property
    Private m_ContactTagLK As List(Of LKContactTagViewModel)


#End Region

#Region " Calculated Properties "

    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_ChildContactID_ContactLK As LKContactViewModel

    Private m_JobRole_JobRoleLK As LKJobRoleViewModel
    Private m_Persona_PersonaLK As LKPersonaViewModel


#End Region

    Private m_EditDetailVisible As Boolean

End Class
