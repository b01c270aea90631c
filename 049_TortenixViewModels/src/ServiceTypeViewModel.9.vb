' Provides read-only form fields for a service type record, taken from two records it points at by
' ID: the email template for the study-accepted case and the user chosen as manager, plus the last
' fields of the study-offer template. Each *_LK property turns the stored ID into an item of the
' loaded lookup list and caches that item in a backing field. Every projected field reads through
' that property, returning a placeholder in design mode and Nothing or False while no item
' resolves. Labels come first from UserGetLabelDsc and otherwise from
' EnsembleViewModel.GetTextString. Visibility first asks UserCodeCheckVisibility; when that gives
' no firm answer, View mode hides empty values and any other mode shows the field.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)

#Region "Form Lookup Rule Properties"
    ' BEGIN LookupSingleRuleProperties


    '---------------------------LookupSingleRule-----------------------------------
    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplateHTML_Visible As Boolean
        Get
            ' User code is asked first. NotVisible and Visible are final answers, and any other
            ' result falls through to the default rule in the Case Else branch.
            Select Case UserCodeCheckVisibility("EmailTemplateStudyOffer_EmailTemplateHTML")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "", so both a blank HTML
                        ' body and a template that does not resolve hide the field in View mode.
                        ' For example, with no study-offer template selected the HTML getter
                        ' yields Nothing, so this property returns False.
                        If EmailTemplateStudyOffer_EmailTemplateHTML = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to column EmailTemplatePlain of tblEmailTemplate with a
    ''' maximum length of 10000. The value is only read from the resolved template and is never
    ''' stored on this record.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)> Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplatePlain As String
        Get
            ' In design mode a literal placeholder is returned without touching the lookup, so a
            ' designer surface shows text even though no lookup list or record is loaded.
            If Bootstrapper.isDesignMode Then
                Return "(EmailTemplatePlain Value)"
            Else
                ' An unresolved lookup yields Nothing, which the matching _Visible property treats
                ' the same as an empty string.
                If EmailTemplateStudyOffer_EmailTemplateLK Is Nothing Then Return Nothing
                Return EmailTemplateStudyOffer_EmailTemplateLK.EmailTemplatePlain
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplatePlain_Label As String
        Get
            Dim label = ""
            ' A True result from UserGetLabelDsc means the label it filled in is used unchanged.
            ' Only on False does the text lookup run. That lookup is keyed by the bare column
            ' name, so the study-offer and study-accepted copies of this field share one text key.
            If Not UserGetLabelDsc("EmailTemplateStudyOffer_EmailTemplatePlain", label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateStudyOffer_EmailTemplatePlain")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same empty test applies to the plain-text body: Nothing and "" both
                        ' count as empty under VB string comparison, so an unresolved template
                        ' hides the field in View mode.
                        If EmailTemplateStudyOffer_EmailTemplatePlain = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This Boolean projection returns False both in design mode and when no template resolves. An
    ''' unresolved template therefore reads the same as one that is not archived.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "Archive")> Public ReadOnly Property EmailTemplateStudyOffer_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If EmailTemplateStudyOffer_EmailTemplateLK Is Nothing Then Return False
                Return EmailTemplateStudyOffer_EmailTemplateLK.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_Archive_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("EmailTemplateStudyOffer_Archive", label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyOffer_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateStudyOffer_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    ' Both branches return True, so the archive flag is shown in every view mode
                    ' and only a NotVisible answer from user code can hide it. A Boolean has no
                    ' empty value to test.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' END LookupSingleRuleProperties
#End Region
#Region "Form Lookup Properites for ServiceTypeStudyAcceptedRule "
    '---------------------------ServiceTypeStudyAcceptedRule-----------------------------------
    ' BEGIN Standard LookupSingleConstructor

    Public Property EmailTemplateStudyAccepted_EmailTemplateLK As LKEmailTemplateViewModel
        Get
            ' An unset key returns Nothing before any scan and leaves the cached item in place;
            ' the next read with a key compares IDs again.
            If EmailTemplateStudyAccepted Is Nothing Then Return Nothing
            ' If the template lookup list has not been loaded, there is nothing to search.
            ' Returning Nothing here leaves the cache untouched as well.
            If EmailTemplateLK Is Nothing Then Return Nothing
            ' The cached item is reused only while its ID still equals the stored key. If the key
            ' changes, for example from 5 to 7, the cache is dropped and the list is scanned again
            ' for ID 7.
            If m_EmailTemplateStudyAccepted_EmailTemplateLK Is Nothing OrElse m_EmailTemplateStudyAccepted_EmailTemplateLK.ID <> EmailTemplateStudyAccepted Then
                m_EmailTemplateStudyAccepted_EmailTemplateLK = Nothing
                ' The scan goes through the list in order and stops at the first match. If no item
                ' carries the key, the cache stays Nothing, so every later read repeats the scan
                ' until a matching item appears in the list.
                For Each itm In EmailTemplateLK
                    If itm.ID = EmailTemplateStudyAccepted Then
                        m_EmailTemplateStudyAccepted_EmailTemplateLK = itm
                        Exit For
                    End If
                Next
            End If
            Return m_EmailTemplateStudyAccepted_EmailTemplateLK
        End Get
        Set(value As LKEmailTemplateViewModel)
            ' Assigning Nothing only clears the cache and leaves the key unchanged. The next read
            ' therefore finds the same template in the list again.
            m_EmailTemplateStudyAccepted_EmailTemplateLK = value
            ' With a nullable key, <> against Nothing yields Nothing rather than True, so the
            ' separate Is Nothing test is what lets a first selection write the key. An item whose
            ' ID already equals the key changes nothing.
            If m_EmailTemplateStudyAccepted_EmailTemplateLK IsNot Nothing AndAlso
                (EmailTemplateStudyAccepted <> m_EmailTemplateStudyAccepted_EmailTemplateLK.ID OrElse EmailTemplateStudyAccepted Is Nothing) Then
                EmailTemplateStudyAccepted = m_EmailTemplateStudyAccepted_EmailTemplateLK.ID
                ' Modified is raised only when the key actually changes, so selecting the current
                ' template again does not mark the record as modified.
                Modified = True
            End If
        End Set
    End Property

    ' END Standard LookupSingleConstructor

    Public ReadOnly Property EmailTemplateStudyAccepted_DisplayName As String
        Get
            ' Design mode gets a literal name so bound text shows without data.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading through the lookup property rather than the backing field makes each
                ' call re-check the key, so the name follows a changed key at once.
                If EmailTemplateStudyAccepted_EmailTemplateLK Is Nothing Then Return Nothing
                Return EmailTemplateStudyAccepted_EmailTemplateLK.DisplayName
            End If
        End Get
    End Property

    ' BEGIN LookupPropertiesTemplate
    <VSEditor("tblEmailTemplate", "EmailTemplateDsc", MaxLength:=30)> Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplateDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailTemplateDsc Value)"
            Else
                ' An unresolved template yields Nothing here, which the description's _Visible
                ' property treats as empty in View mode.
                If EmailTemplateStudyAccepted_EmailTemplateLK Is Nothing Then Return Nothing
                Return EmailTemplateStudyAccepted_EmailTemplateLK.EmailTemplateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplateDsc_Label As String
        Get
            Dim label = ""
            ' The per-form key carries the lookup prefix, so user code can relabel this copy
            ' separately from the study-offer one, while the fallback text key is shared with it.
            If Not UserGetLabelDsc("EmailTemplateStudyAccepted_EmailTemplateDsc", label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplateDsc", "Email Template")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateStudyAccepted_EmailTemplateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Example: in View mode, a template whose EmailTemplateDsc is Nothing or
                        ' "" hides this field; the same record in any other mode shows it.
                        If EmailTemplateStudyAccepted_EmailTemplateDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The HTML body maps to column EmailTemplateHTML of tblEmailTemplate with a maximum length of
    ''' 10000, the same limit as the plain-text body.
    ''' </summary>
    <VSEditor("tblEmailTemplate", "EmailTemplateHTML", MaxLength:=10000)> Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplateHTML As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailTemplateHTML Value)"
            Else
                If EmailTemplateStudyAccepted_EmailTemplateLK Is Nothing Then Return Nothing
                ' The HTML is passed through as the template holds it, with no trimming or
                ' conversion.
                Return EmailTemplateStudyAccepted_EmailTemplateLK.EmailTemplateHTML
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplateHTML_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("EmailTemplateStudyAccepted_EmailTemplateHTML", label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplateHTML", "Email Template HTML")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplateHTML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateStudyAccepted_EmailTemplateHTML")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The HTML body is hidden in View mode when it is empty or when no
                        ' study-accepted template resolves.
                        If EmailTemplateStudyAccepted_EmailTemplateHTML = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblEmailTemplate", "EmailTemplatePlain", MaxLength:=10000)> Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplatePlain As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EmailTemplatePlain Value)"
            Else
                If EmailTemplateStudyAccepted_EmailTemplateLK Is Nothing Then Return Nothing
                ' The plain-text body is read from the same cached template as the HTML body, so
                ' both always come from one item.
                Return EmailTemplateStudyAccepted_EmailTemplateLK.EmailTemplatePlain
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplatePlain_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("EmailTemplateStudyAccepted_EmailTemplatePlain", label) Then
                label = EnsembleViewModel.GetTextString("EmailTemplatePlain", "Email Template Plain")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_EmailTemplatePlain_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateStudyAccepted_EmailTemplatePlain")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A template with an HTML body but a blank plain body shows only the HTML
                        ' field in View mode.
                        If EmailTemplateStudyAccepted_EmailTemplatePlain = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblEmailTemplate", "Archive")> Public ReadOnly Property EmailTemplateStudyAccepted_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' As with the study-offer flag, an unresolved template reads as not archived.
                If EmailTemplateStudyAccepted_EmailTemplateLK Is Nothing Then Return False
                Return EmailTemplateStudyAccepted_EmailTemplateLK.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_Archive_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("EmailTemplateStudyAccepted_Archive", label) Then
                label = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property EmailTemplateStudyAccepted_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateStudyAccepted_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both branches return True, so only user code can hide the study-accepted
                        ' archive flag.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ' END LookupPropertiesTemplate

#End Region
#Region "Form Lookup Properites for ServiceTypeManagerRule "
    '---------------------------ServiceTypeManagerRule-----------------------------------
    ' BEGIN Standard LookupSingleConstructor

    Public Property Manager_UserLK As LKUserViewModel
        Get
            ' With no manager ID there is no user to show, and the user list is not consulted.
            If Manager Is Nothing Then Return Nothing
            ' An unloaded user list returns Nothing without clearing the cached user.
            If UserLK Is Nothing Then Return Nothing
            ' The cache follows the same rule as the template lookups, keyed on Manager: the
            ' cached user is kept only while its ID matches.
            If m_Manager_UserLK Is Nothing OrElse m_Manager_UserLK.ID <> Manager Then
                m_Manager_UserLK = Nothing
                ' Users are searched in list order. If two items share an ID, the first one wins,
                ' and a missing ID leaves the cache Nothing.
                For Each itm In UserLK
                    If itm.ID = Manager Then
                        m_Manager_UserLK = itm
                        Exit For
                    End If
                Next
            End If
            Return m_Manager_UserLK
        End Get
        Set(value As LKUserViewModel)
            ' Setting Nothing clears only the cache and leaves Manager as it was, so the previous
            ' manager resolves again on the next read.
            m_Manager_UserLK = value
            ' Manager is written only when it differs from the chosen user's ID or is still unset.
            ' Choosing the current manager again leaves the key alone.
            If m_Manager_UserLK IsNot Nothing AndAlso
                (Manager <> m_Manager_UserLK.ID OrElse Manager Is Nothing) Then
                Manager = m_Manager_UserLK.ID
                ' Marking the record Modified here is what lets a manager picked through the
                ' lookup count as an unsaved change.
                Modified = True
            End If
        End Set
    End Property

    ' END Standard LookupSingleConstructor

    Public ReadOnly Property Manager_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' A manager ID with no matching user in the list gives Nothing, the same as having
                ' no manager.
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.DisplayName
            End If
        End Get
    End Property

    ' BEGIN LookupPropertiesTemplate
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)> Public ReadOnly Property Manager_EmailSignature As String
        Get
            ' Design mode returns a fixed placeholder instead of a signature.
            If Bootstrapper.isDesignMode Then
                Return "(EmailSignature Value)"
            Else
                If Manager_UserLK Is Nothing Then Return Nothing
                ' The signature maps to column EmailSignature of tblUser with a maximum length of
                ' 10000 and is read as stored on the user item.
                Return Manager_UserLK.EmailSignature
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_EmailSignature_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_EmailSignature", label) Then
                label = EnsembleViewModel.GetTextString("EmailSignature", "Email Signature")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or unresolved signature is hidden in View mode and shown in any
                        ' other mode.
                        If Manager_EmailSignature = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The licence flag reads False both when the user has none and when no manager resolves.
    ''' </summary>
    <VSEditor("tblUser", "LicenceAllocated")> Public ReadOnly Property Manager_LicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If Manager_UserLK Is Nothing Then Return False
                Return Manager_UserLK.LicenceAllocated
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_LicenceAllocated_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_LicenceAllocated", label) Then
                label = EnsembleViewModel.GetTextString("LicenceAllocated", "Licence Allocated")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both branches return True, so the licence flag is always shown unless
                        ' user code returns NotVisible.
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblUser", "Theme", MaxLength:=50)> Public ReadOnly Property Manager_Theme As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Theme Value)"
            Else
                ' An unresolved manager yields Nothing for the theme.
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.Theme
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_Theme_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_Theme", label) Then
                label = EnsembleViewModel.GetTextString("Theme", "Theme")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The theme is hidden in View mode when it is empty or unresolved.
                        If Manager_Theme = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute points at tblContact rather than tblUser, yet the value still comes from the
    ''' resolved user item, so the contact fields depend on the same Manager lookup.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> Public ReadOnly Property Manager_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_WorkEmail_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_WorkEmail", label) Then
                label = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The work email is tested separately from the general email, so either
                        ' one can be hidden on its own.
                        If Manager_WorkEmail = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)> Public ReadOnly Property Manager_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                If Manager_UserLK Is Nothing Then Return Nothing
                ' The general email comes from the same resolved user as the work email.
                Return Manager_UserLK.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_Email_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_Email", label) Then
                label = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Manager_Email = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute limits Title to 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> Public ReadOnly Property Manager_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_Title_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_Title", label) Then
                label = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or unresolved title is hidden in View mode.
                        If Manager_Title = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)> Public ReadOnly Property Manager_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_FirstName_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_FirstName", label) Then
                label = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or unresolved first name is hidden in View mode.
                        If Manager_FirstName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)> Public ReadOnly Property Manager_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_LastName_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_LastName", label) Then
                label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or unresolved last name is hidden in View mode.
                        If Manager_LastName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The mobile number is kept as a string with a maximum length of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> Public ReadOnly Property Manager_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_Mobile1_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_Mobile1", label) Then
                label = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The mobile number follows the same View-mode empty test as the other
                        ' text fields.
                        If Manager_Mobile1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The property is a nullable Guid, so absence is Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> Public ReadOnly Property Manager_ZendevioContactID As System.Guid?
        Get
            ' Design mode parses a fixed GUID literal as its placeholder.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When no manager resolves, the nullable result is Nothing, not a default Guid.
                If Manager_UserLK Is Nothing Then Return Nothing
                Return Manager_UserLK.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property Manager_ZendevioContactID_Label As String
        Get
            Dim label = ""
            If Not UserGetLabelDsc("Manager_ZendevioContactID", label) Then
                label = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Manager_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Manager_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Guid cannot be compared with "", so emptiness here means Nothing:
                        ' either no manager resolves or the user has no contact ID.
                        If Manager_ZendevioContactID Is Nothing Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")> Public ReadOnly Property Manager_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' When no manager resolves, the flag reads False, so a missing manager reads as
                ' not blocked.
                If Manager_UserLK Is Nothing Then Return False
                Return Manager_UserLK.BlockAllCommunication
            End If
        End Get
    End Property

    ' END LookupPropertiesTemplate

#End Region

End Class
