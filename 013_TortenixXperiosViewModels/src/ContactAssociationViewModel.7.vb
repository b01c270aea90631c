' Exposes the display-side properties of one contact association row: values read through the
' ContactID, JobRole and Persona lookups, their localised labels and visibility flags, and icon,
' colour, tooltip and name values for the row. Each label first asks UserGetLabelDsc for an
' override and falls back to XperiosLanguage. Each visibility flag first asks
' UserCodeCheckVisibility, which this class overrides for PortalAccess, SignSLAs and
' IsPrimaryContact and otherwise hands to the base class. Several values switch on the owning
' collection's ContactAssociationType, so ParentCollection must be set before they are read. Row
' changes are forwarded to the collection's root view model, and the server region loads the item
' on demand by its ContactAssociation key.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ContactAssociationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Definitions"


#End Region
#Region "Properties"


#End Region
#Region "Helper Properties"

    ''' <summary>
    ''' Visibility is resolved in a fixed order: an explicit Hide or Show from
    ''' UserCodeCheckVisibility wins outright. With no rule (Notspecified), View mode hides a
    ''' customer number of 0 and any other mode shows the field so it can be filled in. Any other
    ''' enum value hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_CustomerNo = 0 Then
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
    ''' Reads through ContactID_ContactLK with ?., so a missing lookup yields Nothing instead of
    ''' throwing. In design mode a fixed Guid is returned, so the designer never touches the lookup.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.SchoolArea
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc is tried with the prefixed name ContactID_SchoolArea. Only when it returns
    ''' False is the language table used, with the bare key SchoolArea and the English text as
    ''' default. The same two-step pattern is used by every label below.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("ContactID_SchoolArea", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return LanguageText
        End Get
    End Property

    ''' <summary>
    ''' Same order as ContactID_CustomerNo_Visible. Here the empty test is HasValue on the nullable
    ''' Guid, so a missing ContactID_ContactLK also hides the field in View mode.
    ''' </summary>
    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ContactID_SchoolArea.HasValue Then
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
    ''' Same lookup-with-?. pattern as ContactID_SchoolArea, reading CentreArea. It gives Nothing
    ''' when the lookup is missing.
    ''' </summary>
    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.CentreArea
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("ContactID_CentreArea", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return LanguageText
        End Get
    End Property

    ''' <summary>
    ''' In View mode with no explicit rule, a CentreArea without a value, including one from a
    ''' missing lookup, hides the field. Edit modes always show it.
    ''' </summary>
    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ContactID_CentreArea.HasValue Then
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
    ''' Reads TeacherArea through the same null-conditional lookup, so it is Nothing when
    ''' ContactID_ContactLK is not loaded.
    ''' </summary>
    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ContactID_ContactLK?.TeacherArea
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("ContactID_TeacherArea", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return LanguageText
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared visibility order. Only View mode with no explicit rule depends on whether
    ''' TeacherArea has a value.
    ''' </summary>
    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ContactID_TeacherArea.HasValue Then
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
    ''' Returns Nothing rather than an empty string when ContactID_ContactLK is missing. The
    ''' visibility check below still treats that as empty.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            Return ContactID_ContactLK?.SchoolName
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("ContactID_SchoolName", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return LanguageText
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            ' In View mode the test ContactID_SchoolName = "" is also True for Nothing, because
            ' Visual Basic string comparison treats Nothing as an empty string. An unloaded lookup
            ' therefore hides the field too.
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_SchoolName = "" Then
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
    ''' Reads JobRoleDsc through JobRole_JobRoleLK with ?., giving Nothing when no job role lookup
    ''' is present. JobRoleTitle builds on this value.
    ''' </summary>
    <VSEditor("tblJobRole", "JobRoleDsc", MaxLength:=100)>
    Public ReadOnly Property JobRole_JobRoleDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(JobRoleDsc Value)"
            Return JobRole_JobRoleLK?.JobRoleDsc
        End Get
    End Property

    Public ReadOnly Property JobRole_JobRoleDsc_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("JobRole_JobRoleDsc", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("JobRoleDsc", "Job Role")
            End If
            Return LanguageText
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the description is empty or Nothing, under the same
    ''' string-comparison rule as ContactID_SchoolName_Visible. Shown in every other mode unless a
    ''' rule says Hide.
    ''' </summary>
    Public ReadOnly Property JobRole_JobRoleDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole_JobRoleDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If JobRole_JobRoleDsc = "" Then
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
    ''' Both archive labels share the language key Archive. Only the UserGetLabelDsc override names,
    ''' JobRole_Archive and Persona_Archive, can give them different texts.
    ''' </summary>
    Public ReadOnly Property JobRole_Archive_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("JobRole_Archive", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LanguageText
        End Get
    End Property

    Public ReadOnly Property JobRole_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("JobRole_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so with no explicit rule the archive
                    ' field is shown in every ViewMode, View included. This differs from the value
                    ' fields above.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads PersonaDsc through Persona_PersonaLK with ?., so it is Nothing when no persona lookup
    ''' is loaded.
    ''' </summary>
    <VSEditor("tblPersona", "PersonaDsc", MaxLength:=100)>
    Public ReadOnly Property Persona_PersonaDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PersonaDsc Value)"
            Return Persona_PersonaLK?.PersonaDsc
        End Get
    End Property

    Public ReadOnly Property Persona_PersonaDsc_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("Persona_PersonaDsc", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("PersonaDsc", "Persona")
            End If
            Return LanguageText
        End Get
    End Property

    ''' <summary>
    ''' With no explicit rule, View mode hides an empty or Nothing persona description, and other
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property Persona_PersonaDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Persona_PersonaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Persona_PersonaDsc = "" Then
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
    ''' Same null-conditional read as Persona_PersonaDsc, but for the long description field. It has
    ''' a much larger MaxLength in its editor attribute.
    ''' </summary>
    <VSEditor("tblPersona", "PersonaFullDsc", MaxLength:=10000)>
    Public ReadOnly Property Persona_PersonaFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PersonaFullDsc Value)"
            Return Persona_PersonaLK?.PersonaFullDsc
        End Get
    End Property

    Public ReadOnly Property Persona_PersonaFullDsc_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("Persona_PersonaFullDsc", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("PersonaFullDsc", "Persona Full")
            End If
            Return LanguageText
        End Get
    End Property

    Public ReadOnly Property Persona_PersonaFullDsc_Visible As Boolean
        Get
            ' Shared visibility order. In View mode with no rule, the long description is hidden
            ' when empty or Nothing.
            Select Case UserCodeCheckVisibility("Persona_PersonaFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Persona_PersonaFullDsc = "" Then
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

    Public ReadOnly Property Persona_Archive_Label As String
        Get
            Dim LanguageText As String = ""
            If UserGetLabelDsc("Persona_Archive", LanguageText) = False Then
                LanguageText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LanguageText
        End Get
    End Property

    Public ReadOnly Property Persona_Archive_Visible As Boolean
        Get
            ' Like JobRole_Archive_Visible, the ViewMode Select has only Case Else, so
            ' Notspecified always shows the field.
            Select Case UserCodeCheckVisibility("Persona_Archive")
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

    ''' <summary>
    ''' RaisePropertyChanged fires only when ChangePropertyValue returns True. Assigning the value
    ''' the field already holds therefore raises no notification.
    ''' </summary>
    Public Property EditDetailVisible As Boolean
        Get
            Return m_EditDetailVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_EditDetailVisible, value, "") Then RaisePropertyChanged(NameOf(EditDetailVisible))
        End Set
    End Property

    ''' <summary>
    ''' HasZendevioAccount_Visible and ZendevioInvite_Visible are never both True, because one
    ''' needs ZendevioContactID to be set and the other needs it to be Nothing.
    ''' </summary>
    Public ReadOnly Property HasZendevioAccount_Visible As Boolean
        Get
            Return Me.ChildContactID_ZendevioContactID IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property ZendevioInvite_Visible As Boolean
        Get
            ' The invite also needs a non-empty Email; Nothing compares equal to "" here. A
            ' contact with no Zendevio ID and no email shows neither Zendevio icon.
            Return Me.ChildContactID_ZendevioContactID Is Nothing AndAlso Me.Email <> ""
        End Get
    End Property

    Public ReadOnly Property HasZendevioAccount_ToolTip As String
        Get
            ' NameOf supplies the language key, so renaming the property also changes the key
            ' looked up in the language table.
            Return XperiosLanguage.GetLanguageString(NameOf(HasZendevioAccount_ToolTip), "Contact has a Zendevio Account")
        End Get
    End Property

    Public ReadOnly Property SendZendevioInvite_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(SendZendevioInvite_ToolTip), "Send a Zendevio Invite")
        End Get
    End Property

    ''' <summary>
    ''' Mirrors PortalAccess directly. The icon's colour and tooltip below add the SignSLAs
    ''' distinction.
    ''' </summary>
    Public ReadOnly Property PortalAccessIcon_Visible As Boolean
        Get
            Return Me.PortalAccess
        End Get
    End Property

    ''' <summary>
    ''' Parent associations join Title, FirstName and LastName from LKContactAssociationViewModel,
    ''' skipping empty parts and putting one space between the rest. For example, Title "",
    ''' FirstName "Ann", LastName "Lee" gives "Ann Lee". Child associations use ContactName as is.
    ''' Any other association type returns "".
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            Dim TitleText As String = ""
            Select Case Me.ParentCollection.ContactAssociationType
                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent
                    If Me.LKContactAssociationViewModel.Title <> "" Then TitleText = Me.LKContactAssociationViewModel.Title
                    If Me.LKContactAssociationViewModel.FirstName <> "" Then
                        If TitleText <> "" Then TitleText &= " "
                        TitleText &= Me.LKContactAssociationViewModel.FirstName
                    End If
                    If Me.LKContactAssociationViewModel.LastName <> "" Then
                        If TitleText <> "" Then TitleText &= " "
                        TitleText &= Me.LKContactAssociationViewModel.LastName
                    End If
                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child
                    TitleText = Me.LKContactAssociationViewModel.ContactName
            End Select
            Return TitleText
        End Get
    End Property

    ''' <summary>
    ''' Parent maps to Individual and Child to Organisation. This is the same mapping as
    ''' ContactTypeToolTip and AssociationIsIndividual, so the three must be changed together.
    ''' </summary>
    Public ReadOnly Property ContactTypeIconPath As String
        Get
            Select Case Me.ParentCollection.ContactAssociationType
                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent
                    Return "Individual"
                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child
                    Return "Organisation"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property PortalAccessIconPath As String
        Get
            Return "PortalAccess"
        End Get
    End Property

    ''' <summary>
    ''' Returns the fixed texts Individual or Organisation without going through XperiosLanguage,
    ''' unlike the other tooltips in this class.
    ''' </summary>
    Public ReadOnly Property ContactTypeToolTip As String
        Get
            Select Case Me.ParentCollection.ContactAssociationType
                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent
                    Return "Individual"
                Case ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Child
                    Return "Organisation"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The primary contact is drawn in ForegroundContrast1 and every other row in ForegroundSTD.
    ''' </summary>
    Public ReadOnly Property ContactTypeColour As TortenixCoreEnums.StandardColoursEnum
        Get
            If Me.IsPrimaryContact Then
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast1
            Else
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
            End If
        End Get
    End Property

    ''' <summary>
    ''' There are three states. Without PortalAccess the colour is ForegroundSTD and SignSLAs is
    ''' ignored. With PortalAccess but not SignSLAs it is ForegroundContrast1. With both it is
    ''' BackgroundContrast2. PortalAccessIcon_ToolTip follows the same three branches.
    ''' </summary>
    Public ReadOnly Property PortalAccessColour As TortenixCoreEnums.StandardColoursEnum
        Get
            If Not Me.PortalAccess Then
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
            ElseIf Not Me.SignSLAs Then
                Return TortenixCoreEnums.StandardColoursEnum.ForegroundContrast1
            Else
                Return TortenixCoreEnums.StandardColoursEnum.BackgroundContrast2
            End If
        End Get
    End Property

    ''' <summary>
    ''' True only for the Parent association type, which matches the Individual icon chosen in
    ''' ContactTypeIconPath.
    ''' </summary>
    Public ReadOnly Property AssociationIsIndividual As Boolean
        Get
            Return Me.ParentCollection.ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent
        End Get
    End Property

    ''' <summary>
    ''' Shows the shared email area if either the association's own Email or the linked contact's
    ''' ContactID_Email is visible.
    ''' </summary>
    Public ReadOnly Property EitherEmail_Visible As Boolean
        Get
            Return Me.Email_Visible OrElse Me.ContactID_Email_Visible
        End Get
    End Property

    Public ReadOnly Property JobRoleTitle_Visible As Boolean
        Get
            Return Me.JobRole_Visible OrElse Me.JobTitle_Visible
        End Get
    End Property

    ''' <summary>
    ''' Joins the job role description and the free-text JobTitle with " / " only when both are
    ''' non-empty. For example, "Teacher" and "Head of Year" give "Teacher / Head of Year", while an
    ''' empty role gives just "Head of Year".
    ''' </summary>
    Public ReadOnly Property JobRoleTitle As String
        Get
            Dim Combined As String = Me.JobRole_JobRoleDsc
            If Me.JobTitle <> "" Then
                If Combined <> "" Then Combined &= " / "
                Combined &= Me.JobTitle
            End If
            Return Combined
        End Get
    End Property

    Public ReadOnly Property JobRoleTitle_ToolTip As String
        Get
            ' Built from two separate language keys, so each half of the tooltip can be translated
            ' on its own.
            Return XperiosLanguage.GetLanguageString("JobRole", "Job Role") & " / " & XperiosLanguage.GetLanguageString("JobTitle", "Job Title")
        End Get
    End Property

    ''' <summary>
    ''' Checks PortalAccess before SignSLAs, so the SLA tooltip appears only for contacts that also
    ''' have portal access.
    ''' </summary>
    Public ReadOnly Property PortalAccessIcon_ToolTip As String
        Get
            If Not Me.PortalAccess Then
                Return XperiosLanguage.GetLanguageString("PortalAccessFalse_ToolTip", "User does not have Portal Access")
            ElseIf Not Me.SignSLAs Then
                Return XperiosLanguage.GetLanguageString("PortalAccessTrue_ToolTip", "User has Portal Access")
            Else
                Return XperiosLanguage.GetLanguageString("PortalAccessSLAs_ToolTip", "User has Portal Access & can sign SLAs")
            End If
        End Get
    End Property

#End Region
#Region "Functions"

    ''' <summary>
    ''' Handles three property names here and passes all others, including every ContactID_,
    ''' JobRole_ and Persona_ name used above, to the base implementation.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            Case "PortalAccess"
                ' Tests bits 8 and 16 of both the child contact's and this contact's
                ' ContactCategory. For example, a category of 9 gives 9 And 8 = 8, so the result
                ' is 1. The 1 or 0 is cast to CheckVisibilityEnum, so it maps to whichever member
                ' has that underlying value.
                Return CType(If((Me.ChildContactID_ContactCategory And 8) <> 0 OrElse (Me.ContactID_ContactCategory And 8) <> 0 OrElse (Me.ChildContactID_ContactCategory And 16) <> 0 OrElse (Me.ContactID_ContactCategory And 16) <> 0, 1, 0), TortenixCoreEnums.CheckVisibilityEnum)

            Case "SignSLAs"
                ' SignSLAs is only offered when the PortalAccess field is visible and PortalAccess
                ' is set. Clearing PortalAccess therefore also changes the result for SignSLAs.
                Return CType(If(PortalAccess_Visible = True AndAlso PortalAccess, 1, 0), TortenixCoreEnums.CheckVisibilityEnum)
            Case "IsPrimaryContact"
                ' Uses the same four bit tests as PortalAccess, plus bit 32768 on this contact's
                ' ContactCategory only, so IsPrimaryContact can be visible where PortalAccess is
                ' not.
                Return CType(If((Me.ChildContactID_ContactCategory And 8) <> 0 OrElse (Me.ContactID_ContactCategory And 8) <> 0 OrElse (Me.ChildContactID_ContactCategory And 16) <> 0 OrElse (Me.ContactID_ContactCategory And 16) <> 0 OrElse (Me.ContactID_ContactCategory And 32768) <> 0, 1, 0), TortenixCoreEnums.CheckVisibilityEnum)
            Case Else
                ' Unmatched names keep the base class behaviour, which the helper _Visible
                ' properties rely on for their Hide, Show or Notspecified answer.
                Return MyBase.UserCodeCheckVisibility(PropertyName)

        End Select

    End Function


    ''' <summary>
    ''' A modified row marks the root view model as modified, except while the collection's
    ''' GettingParentContactAssociations flag is set. Changes made during that load leave the root
    ''' untouched. Modified becoming False is never pushed upward here.
    ''' </summary>
    Public Overrides Sub ModifiedChanged()
        If Me.Modified Then
            If Me.ParentCollection.GettingParentContactAssociations = False Then
                Me.ParentCollection.RootViewModel.Modified = True
            End If
        End If
    End Sub

#End Region
#Region "Server"


    ''' <summary>
    ''' Shadows the base member, so it runs only when called through this type. It fetches from the
    ''' server only when ItemModel is Nothing. Otherwise it returns a new ServerReplyContext without
    ''' a server call.
    ''' </summary>
    Public Shadows Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync()
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Delegates to the keyed overload using this row's ContactAssociation and passes
    ''' IncludeDependantsMask through unchanged, with 0 as the default.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.ContactAssociation, IncludeDependantsMask)
    End Function

#End Region
End Class
