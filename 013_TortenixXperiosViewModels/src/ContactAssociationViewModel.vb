' Presents one contact association record to the UI as bindable properties, one group per field.
' Each getter returns a placeholder in design mode, otherwise the value in the loaded
' ContactAssociationModel, and otherwise the matching column of the LKContactAssociationViewModel
' lookup row. Each setter writes to the model through ChangePropertyValue and raises change
' notifications only when that call reports a change. It then flags the model, the parent
' collection when attached, and this view model as modified, and reports the old value to
' PropertyModified. Companion _Label, _Visible and _ToolTip properties let user code override the
' text and visibility, and otherwise fall back to XperiosLanguage strings. The nullable JobRole
' and Persona keys also have _IsChecked switches that either clear the key or select the first
' available lookup entry.
Imports System.Collections.Generic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Linq

Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Holds LKJobRoleViewModel entries for the Job Role field. It sits beside m_JobRole_JobRoleLK,
    ''' which keeps a single selected entry of the same type.
    ''' </summary>
    Private m_JobRoleLK As List(Of LKJobRoleViewModel)
    ''' <summary>
    ''' Same arrangement for Persona: a list of LKPersonaViewModel entries alongside the single
    ''' selection kept in m_Persona_PersonaLK.
    ''' </summary>
    Private m_PersonaLK As List(Of LKPersonaViewModel)

    ''' <summary>
    ''' One selected lookup entry per foreign-key field. ChildContactID and ContactID both hold an
    ''' LKContactViewModel, while JobRole and Persona use their own lookup types.
    ''' </summary>
    Private m_ChildContactID_ContactLK As LKContactViewModel
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_JobRole_JobRoleLK As LKJobRoleViewModel
    Private m_Persona_PersonaLK As LKPersonaViewModel

    Private m_EditDetailVisible As Boolean

#Region "Common Properties"
    ''' <summary>
    ''' VSEditor names the table tblContactAssociation and the column behind this property. Every
    ''' editable field below carries the same attribute with its own column name.
    ''' </summary>
    <VSEditor("tblContactAssociation", "ChildContactID")>
    Public Property ChildContactID() As Guid
        Get
            ' Read order is: designer placeholder, then the loaded model, then the lookup row,
            ' then Nothing. When both the model and the lookup exist, the model always wins.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Edits made through the setter land only in ItemModel, so once a model is loaded
                ' this branch is what shows them. The setter never writes to the lookup row.
                Return ItemModel.ChildContactID
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                ' The lookup column name matches the property name for every field in this class
                ' except ContactAssociation, which reads ID. Renaming a property does not rename
                ' these strings, so the two must be kept in step by hand.
                Return Me.LKContactAssociationViewModel.GetValue(Of Guid)("ChildContactID")
            Else
                ' For a Guid, Nothing becomes Guid.Empty, which is the same value the designer
                ' branch returns.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' With no model the assignment is dropped without error, and nothing is marked
            ' modified.
            If ItemModel IsNot Nothing Then
                ' The value is captured before the change so that PropertyModified receives
                ' the previous value.
                Dim currentModelValue = ItemModel.ChildContactID
                ' No other line in this setter assigns ItemModel.ChildContactID, so the new value
                ' reaches the model only through this call. Its Boolean result only decides
                ' whether the notifications below are raised.
                Dim modelRaiseEvent = ChangePropertyValue(Of Guid)(ItemModel.ChildContactID, value, "ChildContactID")
                ' Only a real change raises notifications. The _ChildContactIDLK name is
                ' raised too, so a bound lookup selection follows the new key.
                If modelRaiseEvent Then
                    RaisePropertyChanged("ChildContactID")
                    RaisePropertyChanged("ChildContactID_ChildContactIDLK")
                End If
                ' These steps run even when the value is unchanged. Assigning the same value
                ' still flags the model, the list and this view model as modified.
                ItemModel.MarkAsModified()
                ' Only an item attached to a list pushes the modified flag up to its parent
                ' collection.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Example: changing ChildContactID from key A to key B passes A here, while the
                ' getter already returns B because the model was changed first. Every setter in
                ' this class passes True as the trailing argument.
                Me.PropertyModified(Of Guid)("ChildContactID", currentModelValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A user-defined description takes precedence. Otherwise the language string for the field
    ''' key is used, with the English text as fallback.
    ''' </summary>
    Public ReadOnly Property ChildContactID_Label() As String
        Get
            ' The language key is the bare field name, while the tooltip uses the field name plus
            ' _ToolTip. The label and the tooltip are therefore translated under separate keys.
            Dim langId As String = "ChildContactID"
            Dim dsc As String = ""
            ' When UserGetLabelDsc returns True, dsc is returned as it stands after the call, so a
            ' user description that is empty shows as an empty label rather than falling back to
            ' the translation.
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Child Contact ID")
            Else
                Return dsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Bindings read this to show or hide the ChildContactID editor. User code is asked through
    ''' UserCodeCheckVisibility under the field name, which is the same key the label lookup uses.
    ''' </summary>
    Public ReadOnly Property ChildContactID_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code wins. With Notspecified this field is
            ' always shown, and any other result hides it.
            Select Case Me.UserCodeCheckVisibility("ChildContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim v As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is resolved again on every read, so a user-defined tooltip for ChildContactID takes
    ''' effect without any notification and replaces the translated text completely.
    ''' </summary>
    Public ReadOnly Property ChildContactID_ToolTip() As String
        Get
            ' In Visual Basic both Nothing and an empty string compare equal to "", so either
            ' falls back to the translated default.
            Dim _tooltip = Me.UserDefinedToolTip("ChildContactID")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("ChildContactID_ToolTip", "Enter Child Contact ID")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag column. Unlike the key fields, its setter raises only its own name, because no
    ''' lookup selection depends on it.
    ''' </summary>
    <VSEditor("tblContactAssociation", "ConfirmDiary")>
    Public Property ConfirmDiary() As Boolean
        Get
            If IsDesignMode Then
                ' False here matches the fallback when neither a model nor a lookup row exists, so
                ' the designer and an empty view model show the same state.
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ConfirmDiary
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                ' With no model loaded, the ConfirmDiary column of the lookup row supplies the
                ' value, read as a Boolean.
                Return Me.LKContactAssociationViewModel.GetValue(Of Boolean)("ConfirmDiary")
            Else
                ' For a Boolean, Nothing converts to False.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.ConfirmDiary
                Dim modelRaiseEvent = ChangePropertyValue(Of Boolean)(ItemModel.ConfirmDiary, value, "ConfirmDiary")
                If modelRaiseEvent Then
                    RaisePropertyChanged("ConfirmDiary")
                End If
                ' Ticking a box on and then off again still leaves the model, the list and this
                ' view model flagged as modified, because these steps do not depend on
                ' modelRaiseEvent.
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The previous Boolean is passed, for example True when the user clears the box.
                Me.PropertyModified(Of Boolean)("ConfirmDiary", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ConfirmDiary_Label() As String
        Get
            Dim langId As String = "ConfirmDiary"
            Dim dsc As String = ""
            ' Example: with no user description and no translation for ConfirmDiary, the English
            ' fallback Confirm Diary is shown.
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Confirm Diary")
            Else
                Return dsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so unlike Email or JobTitle this field never hides itself in
    ''' Editing mode. Only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ConfirmDiary_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ConfirmDiary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim v As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ConfirmDiary_ToolTip() As String
        Get
            ' A non-empty user tooltip is returned unchanged. Only an empty or Nothing result
            ' triggers the ConfirmDiary_ToolTip translation lookup.
            Dim _tooltip = Me.UserDefinedToolTip("ConfirmDiary")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("ConfirmDiary_ToolTip", "Enter Confirm Diary")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' This is the association's own key. Its setter raises no companion lookup notification,
    ''' unlike the ChildContactID and ContactID setters.
    ''' </summary>
    <VSEditor("tblContactAssociation", "ContactAssociation")>
    Public Property ContactAssociation() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' A loaded model always answers with its own ContactAssociation value and is never
                ' compared with the lookup row's ID.
                Return ItemModel.ContactAssociation
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                ' The lookup row stores this key under "ID", not under the property name.
                Return Me.LKContactAssociationViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.ContactAssociation
                ' Changes to this key go through the same tracking path as ordinary fields, so
                ' replacing it also marks the parent list modified when the item is attached.
                Dim modelRaiseEvent = ChangePropertyValue(Of Guid)(ItemModel.ContactAssociation, value, "ContactAssociation")
                If modelRaiseEvent Then
                    RaisePropertyChanged("ContactAssociation")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Guid)("ContactAssociation", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactAssociation_Label() As String
        Get
            Dim langId As String = "ContactAssociation"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Contact Association")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property ContactAssociation_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactAssociation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim v As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactAssociation_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("ContactAssociation")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("ContactAssociation_ToolTip", "Enter Contact Association")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Key of the associated contact, paired with the ContactID_ContactIDLK notification in the
    ''' same way that ChildContactID is paired with its lookup name.
    ''' </summary>
    <VSEditor("tblContactAssociation", "ContactID")>
    Public Property ContactID() As Guid
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of Guid)("ContactID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.ContactID
                Dim modelRaiseEvent = ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID")
                If modelRaiseEvent Then
                    RaisePropertyChanged("ContactID")
                    RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The prior ContactID is passed so that listeners can compare it with the value
                ' the model now holds.
                Me.PropertyModified(Of Guid)("ContactID", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim langId As String = "ContactID"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Contact ID")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim v As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("ContactID")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=100 is carried only on the attribute. The setter below stores a string of any
    ''' length unchanged.
    ''' </summary>
    <VSEditor("tblContactAssociation", "Email", MaxLength:=100)>
    Public Property Email() As String
        Get
            If IsDesignMode Then
                ' This placeholder text only appears in the designer, where no model is
                ' loaded.
                Return "(Email Value)"
            End If
            If ItemModel IsNot Nothing Then
                ' This can be Nothing when the model holds no email. Email_Visible treats that
                ' case the same as an empty string.
                Return ItemModel.Email
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of String)("Email")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so Email can be cleared only by assigning an empty string.
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel IsNot Nothing Then
                ' The old value may be Nothing, and it is passed on to PropertyModified as it is.
                Dim currentModelValue = ItemModel.Email
                Dim modelRaiseEvent = ChangePropertyValue(Of String)(ItemModel.Email, value, "Email")
                If modelRaiseEvent Then
                    RaisePropertyChanged("Email")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("Email", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Email_Label() As String
        Get
            Dim langId As String = "Email"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Email")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property Email_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Email_Visible reads Me.Email, so in design mode the placeholder text is
                    ' non-empty and the field stays visible even in Editing mode.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Editing
                            ' In Editing mode an empty or Nothing Email hides the field. Other
                            ' view modes always show it.
                            If Me.Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Email_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("Email")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("Email_ToolTip", "Enter Email")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' The value is stored per item on the model. The setter follows the shared write flow and
    ''' raises only IsPrimaryContact.
    ''' </summary>
    <VSEditor("tblContactAssociation", "IsPrimaryContact")>
    Public Property IsPrimaryContact() As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.IsPrimaryContact
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of Boolean)("IsPrimaryContact")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.IsPrimaryContact
                Dim modelRaiseEvent = ChangePropertyValue(Of Boolean)(ItemModel.IsPrimaryContact, value, "IsPrimaryContact")
                If modelRaiseEvent Then
                    RaisePropertyChanged("IsPrimaryContact")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("IsPrimaryContact", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property IsPrimaryContact_Label() As String
        Get
            Dim langId As String = "IsPrimaryContact"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Is Primary Contact")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact_Visible() As Boolean
        Get
            ' The visibility test ignores the flag's value, so a False IsPrimaryContact is still
            ' shown when user code leaves the choice open.
            Select Case Me.UserCodeCheckVisibility("IsPrimaryContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim v As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("IsPrimaryContact")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("IsPrimaryContact_ToolTip", "Enter Is Primary Contact")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Nullable: no value means no Job Role is linked.
    ''' </summary>
    <VSEditor("tblContactAssociation", "JobRole")>
    Public Property JobRole() As Guid?
        Get
            ' Because the designer gets a value rather than Nothing, JobRole.HasValue is True
            ' there, and JobRole_IsChecked reads as checked in design mode.
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Both branches return the model's nullable value. An unset role comes back as
                ' Nothing, which JobRole_IsChecked reads as unchecked and JobRole_Visible hides in
                ' Editing mode.
                If Not ItemModel.JobRole.HasValue Then
                    Return Nothing
                Else
                    Return ItemModel.JobRole
                End If
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of Guid?)("JobRole")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.JobRole
                Dim modelRaiseEvent = ChangePropertyValue(Of Guid?)(ItemModel.JobRole, value, "JobRole")
                If modelRaiseEvent Then
                    RaisePropertyChanged("JobRole")
                    ' In Editing mode visibility depends on whether JobRole has a value, so a
                    ' change must refresh JobRole_Visible as well.
                    RaisePropertyChanged("JobRole_Visible")
                    RaisePropertyChanged("JobRole_JobRoleLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value is a Guid? and is Nothing when no role was linked before the
                ' change.
                Me.PropertyModified(Of Guid?)("JobRole", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property JobRole_Label() As String
        Get
            Dim langId As String = "JobRole"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Job Role")
            Else
                Return dsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of JobRole, where checked means a value is set.
    ''' </summary>
    Public Property JobRole_IsChecked() As Boolean
        Get
            ' This reads through JobRole, so it follows the same order of designer, then model,
            ' then lookup row. With neither a model nor a lookup row it is False.
            Return JobRole.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' The old checked state is kept for the PropertyModified call below.
            Dim currentModelValue = JobRole.HasValue
            If value = False Then
                ' Unchecking clears the link through the JobRole setter, so its modification
                ' tracking applies.
                JobRole = Nothing
            Else
                ' With no entries to choose from, a message is shown and JobRole stays empty.
                ' The notifications below then let the checkbox rebind to unchecked.
                If AvailableJobRoleLK.Count = 0 Then
                    ' JobRole_Label supplies the caption, so a user-defined label also changes the
                    ' message title. With no override or translation the title reads Select Job
                    ' Role.
                    DisplayMessage("Select " & JobRole_Label, "No 'Job Roles' found. Please close this form and define at least one 'Job Role' in order to select this option")
                Else
                    ' Checking selects the first available entry as the default.
                    JobRole_JobRoleLK = AvailableJobRoleLK(0)
                    RaisePropertyChanged("JobRole_JobRoleLK")
                End If
            End If
            ' These notifications are raised in every branch, including when nothing changed,
            ' so bindings re-read the actual state.
            RaisePropertyChanged("JobRole_IsChecked")
            RaisePropertyChanged("JobRole_Visible")
            ' This is called with the prior state in every branch, including when checking
            ' found no entries.
            Me.PropertyModified(Of Boolean)("JobRole_IsChecked", currentModelValue, True)
        End Set
    End Property
    Public ReadOnly Property JobRole_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' ViewMode is consulted only when user code returns Notspecified. Hide and
                    ' Show decide the result before this point.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Editing
                            ' In Editing mode an empty Job Role hides the field. Other view
                            ' modes always show it.
                            If Not Me.JobRole.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobRole_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("JobRole")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("JobRole_ToolTip", "Enter Job Role")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Free-text field with the same 100-character attribute as Email and the same setter that
    ''' ignores Nothing.
    ''' </summary>
    <VSEditor("tblContactAssociation", "JobTitle", MaxLength:=100)>
    Public Property JobTitle() As String
        Get
            If IsDesignMode Then
                Return "(JobTitle Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.JobTitle
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of String)("JobTitle")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with Email, Nothing is ignored, and an empty string clears the title.
            If value Is Nothing Then
                Exit Property
            End If
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.JobTitle
                Dim modelRaiseEvent = ChangePropertyValue(Of String)(ItemModel.JobTitle, value, "JobTitle")
                If modelRaiseEvent Then
                    RaisePropertyChanged("JobTitle")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("JobTitle", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property JobTitle_Label() As String
        Get
            Dim langId As String = "JobTitle"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Job Title")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property JobTitle_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("JobTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Example: in the designer, Editing mode sees the placeholder (JobTitle
                    ' Value), which is non-empty, so the field is shown.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Editing
                            ' This follows the same rule as Email_Visible: in Editing mode an
                            ' empty or Nothing title hides the field.
                            If Me.JobTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property JobTitle_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("JobTitle")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("JobTitle_ToolTip", "Enter Job Title")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Optional Persona key, structured like JobRole: it is nullable, paired with
    ''' Persona_IsChecked, and refreshed together with Persona_Visible and Persona_PersonaLK.
    ''' </summary>
    <VSEditor("tblContactAssociation", "Persona")>
    Public Property Persona() As Guid?
        Get
            If IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If Not ItemModel.Persona.HasValue Then
                    Return Nothing
                Else
                    Return ItemModel.Persona
                End If
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of Guid?)("Persona")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.Persona
                Dim modelRaiseEvent = ChangePropertyValue(Of Guid?)(ItemModel.Persona, value, "Persona")
                If modelRaiseEvent Then
                    RaisePropertyChanged("Persona")
                    ' This uses the same pairing as JobRole, so visibility and the lookup
                    ' selection are refreshed together with the value.
                    RaisePropertyChanged("Persona_Visible")
                    RaisePropertyChanged("Persona_PersonaLK")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The prior Guid? is passed, and it is Nothing when no Persona was set.
                Me.PropertyModified(Of Guid?)("Persona", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Persona_Label() As String
        Get
            Dim langId As String = "Persona"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Persona")
            Else
                Return dsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Checked whenever Persona yields a value from any source, including the designer placeholder,
    ''' so this reads as checked in design mode.
    ''' </summary>
    Public Property Persona_IsChecked() As Boolean
        Get
            Return Persona.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' This mirrors JobRole_IsChecked. With no Personas available, the value stays
            ' empty.
            Dim currentModelValue = Persona.HasValue
            If value = False Then
                Persona = Nothing
            Else
                If AvailablePersonaLK.Count = 0 Then
                    ' The caption comes from Persona_Label, so a custom label also appears in the
                    ' message title.
                    DisplayMessage("Select " & Persona_Label, "No 'Personas' found. Please close this form and define at least one 'Persona' in order to select this option")
                Else
                    ' The first entry of AvailablePersonaLK becomes the default selection, as with
                    ' JobRole.
                    Persona_PersonaLK = AvailablePersonaLK(0)
                    RaisePropertyChanged("Persona_PersonaLK")
                End If
            End If
            RaisePropertyChanged("Persona_IsChecked")
            RaisePropertyChanged("Persona_Visible")
            ' Example: checking the box while AvailablePersonaLK is empty reports False as the
            ' prior state, and Persona stays unset.
            Me.PropertyModified(Of Boolean)("Persona_IsChecked", currentModelValue, True)
        End Set
    End Property
    Public ReadOnly Property Persona_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Persona")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Editing
                            ' In Editing mode an empty Persona hides the field. Other view
                            ' modes always show it.
                            If Not Me.Persona.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Persona_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("Persona")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("Persona_ToolTip", "Enter Persona")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Stored on the model and tracked like the other Boolean flags. Only PortalAccess is raised
    ''' when it changes.
    ''' </summary>
    <VSEditor("tblContactAssociation", "PortalAccess")>
    Public Property PortalAccess() As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.PortalAccess
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of Boolean)("PortalAccess")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.PortalAccess
                Dim modelRaiseEvent = ChangePropertyValue(Of Boolean)(ItemModel.PortalAccess, value, "PortalAccess")
                If modelRaiseEvent Then
                    RaisePropertyChanged("PortalAccess")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified(Of Boolean)("PortalAccess", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property PortalAccess_Label() As String
        Get
            Dim langId As String = "PortalAccess"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Portal Access")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property PortalAccess_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PortalAccess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim v As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PortalAccess_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("PortalAccess")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("PortalAccess_ToolTip", "Enter Portal Access")
            End If
            Return _tooltip
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as PortalAccess: False in the designer, then the model, then the
    ''' SignSLAs column of the lookup row.
    ''' </summary>
    <VSEditor("tblContactAssociation", "SignSLAs")>
    Public Property SignSLAs() As Boolean
        Get
            If IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.SignSLAs
            End If
            If Me.LKContactAssociationViewModel IsNot Nothing Then
                Return Me.LKContactAssociationViewModel.GetValue(Of Boolean)("SignSLAs")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim currentModelValue = ItemModel.SignSLAs
                Dim modelRaiseEvent = ChangePropertyValue(Of Boolean)(ItemModel.SignSLAs, value, "SignSLAs")
                If modelRaiseEvent Then
                    RaisePropertyChanged("SignSLAs")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value is passed, for example False when the box has just been ticked.
                Me.PropertyModified(Of Boolean)("SignSLAs", currentModelValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SignSLAs_Label() As String
        Get
            Dim langId As String = "SignSLAs"
            Dim dsc As String = ""
            If Not Me.UserGetLabelDsc(langId, dsc) Then
                Return XperiosLanguage.GetLanguageString(langId, "Sign SLAs")
            Else
                Return dsc
            End If
        End Get
    End Property
    Public ReadOnly Property SignSLAs_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignSLAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim v As Integer = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SignSLAs_ToolTip() As String
        Get
            Dim _tooltip = Me.UserDefinedToolTip("SignSLAs")
            If _tooltip = "" Then
                _tooltip = XperiosLanguage.GetLanguageString("SignSLAs_ToolTip", "Enter Sign SLAs")
            End If
            Return _tooltip
        End Get
    End Property

#End Region

#Region "Composite Properties"

    ''' <summary>
    ''' DirectCast throws InvalidCastException if the parent list is another collection type. A
    ''' Nothing parent passes through as Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ContactAssociationViewModelCollection
        Get
            ' The setters use this only when Attached is True, so an item that is not in a list
            ' never needs a typed parent.
            Return DirectCast(Me.ParentListCollection(), ContactAssociationViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Shadows the base member with a typed view of ItemModelBase. The cast throws if
    ''' ItemModelBase holds a different model type.
    ''' </summary>
    Public Shadows Property ItemModel() As ContactAssociationModel
        Get
            ' Outside design mode every getter and setter in this class reads ItemModel, so a
            ' wrong model type shows up as a cast failure on the first such property access.
            Return DirectCast(ItemModelBase, ContactAssociationModel)
        End Get
        Set(ByVal value As ContactAssociationModel)
            ' This replaces the base model directly; no change notification or modified flag
            ' is raised here.
            ItemModelBase = value
        End Set
    End Property

#End Region

End Class
