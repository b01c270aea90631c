' Provides read-only values for debtor, venue and contact fields, and gives each one a caption and
' a visibility flag that share one pattern. The debtor and venue values come from
' ActivityPlan_ActivityPlanLK, and the contact values come from ContactID_ContactLK.
' Null-conditional access means a missing lookup yields Nothing (or False for Individual) instead
' of throwing. In design mode each value getter returns a fixed placeholder, so a designer sees
' text without any lookup being loaded. Each _Label property asks UserGetLabelDsc first, keyed by
' the NameOf the value property, and only then falls back to XperiosLanguage. Each _Visible
' property lets UserCodeCheckVisibility force Show or Hide; otherwise it hides blank values in
' View mode and shows the field in every other mode, re-reading the value getter on each call
' rather than caching it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.CoreDataModels.CommunicationManager.ConnectionMethods
Imports UMD

Partial Public Class RequestConnectionViewModel

#Region "Variables"

#End Region

#Region "UserFields"
#Region "Debtor landline 1"
    ''' <summary>
    ''' Decides whether the debtor landline field is shown. The value property it tests,
    ''' ActivityPlan_DebtorLandLine1, is not declared in this file and is read through the same
    ''' NameOf key as the other fields.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
        Get
            ' The key passed is the NameOf of the value property, so renaming that property
            ' changes the key UserCodeCheckVisibility receives, and any setting stored under the
            ' old name would stop matching.
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorLandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, visibility depends on the mode: only View mode
                    ' hides a field, and any other ViewMode shows it even when empty so it can
                    ' still be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing and "" as equal, so both a missing
                        ' lookup (Nothing) and an empty value hide the field. A value of a single
                        ' space is not empty and keeps it visible.
                        If ActivityPlan_DebtorLandLine1 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that matches none of the
            ' three cases above; such a field is hidden.
            Return False
        End Get
    End Property
#End Region

#Region "Debtor mobile 1"
    ''' <summary>
    ''' The attribute tags the property with table tblContact, column DebtorMobile1 and a maximum
    ''' length of 20.
    ''' </summary>
    <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorMobile1 As String
        Get
            ' The design-mode check comes first, so the placeholder is returned without touching
            ' ActivityPlan_ActivityPlanLK, which may not exist at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' The ?. operator turns a missing ActivityPlan_ActivityPlanLK into Nothing rather
                ' than a NullReferenceException, and the _Visible property below treats that
                ' Nothing as empty.
                Return ActivityPlan_ActivityPlanLK?.DebtorMobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the caption for the debtor mobile field. A caption from UserGetLabelDsc wins, and the
    ''' language lookup is used only when that call reports False.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
        Get
            Dim l As String = ""
            ' l starts as "", and if UserGetLabelDsc returns True, l is returned exactly as it
            ' stands after that call.
            If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorMobile1), l) Then
                ' The fallback passes a key equal to the column name together with a spaced-out
                ' caption.
                l = XperiosLanguage.GetLanguageString("DebtorMobile1", "Debtor Mobile 1")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' The same Show/Hide/Notspecified rule as the landline field, applied to
    ''' ActivityPlan_DebtorMobile1. For example, in View mode with ActivityPlan_ActivityPlanLK set
    ''' to Nothing, the value is Nothing, the comparison is True, and the result is False.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorMobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This re-evaluates the value getter on every read, so the result tracks
                        ' the current contents of ActivityPlan_ActivityPlanLK.
                        If ActivityPlan_DebtorMobile1 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Debtor Email"
    ''' <summary>
    ''' The maximum length is 100 here, against 20 for the phone fields; the column is DebtorEmail
    ''' in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Like the other debtor fields, this is read from ActivityPlan_ActivityPlanLK, not
                ' from ContactID_ContactLK.
                Return ActivityPlan_ActivityPlanLK?.DebtorEmail
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the debtor email field, resolved through UserGetLabelDsc first and the language
    ''' key DebtorEmail second.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityPlan_DebtorEmail), l) Then
                l = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the debtor email field: an explicit Show or Hide is obeyed; otherwise the
    ''' field is hidden only in View mode when the email is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_DebtorEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to vbNullString here, so an email that
                        ' was never loaded hides the field just as an empty one does.
                        If ActivityPlan_DebtorEmail = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Venue Name"
    ''' <summary>
    ''' Tagged with column VenueName and a maximum length of 100, and read from the activity plan
    ''' lookup.
    ''' </summary>
    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_VenueName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' A missing ActivityPlan_ActivityPlanLK gives Nothing, which hides the field in
                ' View mode.
                Return ActivityPlan_ActivityPlanLK?.VenueName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the venue name field, using the key VenueName when UserGetLabelDsc supplies no
    ''' caption.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityPlan_VenueName), l) Then
                l = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the venue name field under the same three-way rule; in any mode other than
    ''' View it is shown even when blank.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlan_VenueName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityPlan_VenueName = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Contact Name"
    ''' <summary>
    ''' The contact fields from here on read from ContactID_ContactLK rather than the activity plan
    ''' lookup. This one is tagged with column ContactName and a maximum length of 100.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' If ContactID_ContactLK is Nothing, every contact value getter in this file
                ' returns Nothing, or False for Individual.
                Return ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the contact name field, keyed by NameOf(ContactID_ContactName) and falling back
    ''' to the language key ContactName.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_ContactName), l) Then
                l = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the contact name field. For example, with no explicit setting in View mode
    ''' and a ContactName of "", the result is False; in any other mode the same value gives True.
    ''' </summary>
    Public ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The blank check goes through the value getter, so in design mode the
                        ' placeholder is tested and the field counts as non-blank.
                        If ContactID_ContactName = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Individual"
    ''' <summary>
    ''' The only Boolean field in this file, so it carries no MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property ContactID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If() returns False when the lookup is missing and ?. yields Nothing, so callers
                ' always get a plain Boolean.
                Return If(ContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the Individual field, falling back to the language key Individual.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_Individual), l) Then
                l = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Unlike the string fields, this has no blank test: with no explicit setting it is visible in
    ''' every mode, and only Hide or an unmatched return value hides it.
    ''' </summary>
    Public ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so ViewMode has no effect on this field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Still reached when UserCodeCheckVisibility returns a value outside the three handled
            ' cases.
            Return False
        End Get
    End Property

#End Region

#Region "Title"
    ''' <summary>
    ''' The maximum length is 10, the shortest in this file; the column is Title.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' The title is read from ContactID_ContactLK and is Nothing when that lookup is
                ' missing.
                Return ContactID_ContactLK?.Title
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Title_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_Title), l) Then
                l = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the title field: an explicit setting is obeyed first, then a View-mode blank
    ''' test, otherwise it is shown.
    ''' </summary>
    Public ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Title of Nothing or "" in View mode returns False, and any non-empty
                        ' title returns True.
                        If ContactID_Title = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "FirstName"
    ''' <summary>
    ''' Tagged with column FirstName and a maximum length of 30, the same limit as MiddleName and
    ''' LastName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ContactID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_FirstName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_FirstName), l) Then
                l = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first name field under the same rule. The value getter runs once per read
    ''' here, inside the View-mode branch only.
    ''' </summary>
    Public ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_FirstName = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "MiddleName"
    ''' <summary>
    ''' Tagged with column MiddleName and a maximum length of 30.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
    Public ReadOnly Property ContactID_MiddleName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                Return ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_MiddleName), l) Then
                l = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the middle name field. An empty middle name hides it in View mode but leaves
    ''' it shown in any other mode.
    ''' </summary>
    Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_MiddleName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_MiddleName = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "LastName"
    ''' <summary>
    ''' Tagged with column LastName and a maximum length of 30.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ContactID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return ContactID_ContactLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_LastName), l) Then
                l = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the last name field: Show or Hide wins; otherwise it is hidden only when
    ''' ViewMode is View and the last name is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_LastName = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Known As"
    ''' <summary>
    ''' Tagged with column KnownAs and a maximum length of 100.
    ''' </summary>
    <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
    Public ReadOnly Property ContactID_KnownAs As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                Return ContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_KnownAs), l) Then
                l = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the known-as field, following the same precedence of explicit setting, then
    ''' mode, then blank test.
    ''' </summary>
    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_KnownAs))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_KnownAs = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Contact Email"
    ''' <summary>
    ''' This is the contact's own email, separate from ActivityPlan_DebtorEmail above. It uses
    ''' column Email with a maximum length of 100.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property ContactID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return ContactID_ContactLK?.Email
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_Email), l) Then
                l = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the contact email field. The key passed to UserCodeCheckVisibility is
    ''' NameOf(ContactID_Email), which differs from the debtor email key, so the two fields can be
    ''' configured separately.
    ''' </summary>
    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_Email = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "WorkEmail"
    ''' <summary>
    ''' Tagged with column WorkEmail and a maximum length of 100.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property ContactID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Return ContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_WorkEmail), l) Then
                l = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the work email field under the same three-way rule.
    ''' </summary>
    Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_WorkEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_WorkEmail = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "WebSiteURL"
    ''' <summary>
    ''' The maximum length is 256, the largest in this file; the column is WebSiteURL.
    ''' </summary>
    <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
    Public ReadOnly Property ContactID_WebSiteURL As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                ' The URL is returned as stored in the lookup, with no validation or formatting
                ' here.
                Return ContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_WebSiteURL), l) Then
                l = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the website field. A URL of Nothing or "" hides it in View mode.
    ''' </summary>
    Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_WebSiteURL))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_WebSiteURL = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "LandLine1"
    ''' <summary>
    ''' The contact's first landline, tagged with column LandLine1 and a maximum length of 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return ContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_LandLine1), l) Then
                l = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first landline. It is independent of ActivityPlan_DebtorLandLine1, which
    ''' uses its own key and lookup.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_LandLine1 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "LandLine2"
    ''' <summary>
    ''' Tagged with column LandLine2 and a maximum length of 20.
    ''' </summary>
    <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
    Public ReadOnly Property ContactID_LandLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                Return ContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_LandLine2), l) Then
                l = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the second landline. The field's own value is checked, so an empty LandLine2
    ''' hides it in View mode even when LandLine1 is filled.
    ''' </summary>
    Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_LandLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_LandLine2 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Mobile1"
    ''' <summary>
    ''' The contact's first mobile, with the same placeholder text as ActivityPlan_DebtorMobile1 but
    ''' read from ContactID_ContactLK.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return ContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_Mobile1), l) Then
                l = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the contact's first mobile, keyed by NameOf(ContactID_Mobile1).
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_Mobile1 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Mobile2"
    ''' <summary>
    ''' Tagged with column Mobile2 and a maximum length of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            Else
                Return ContactID_ContactLK?.Mobile2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_Mobile2), l) Then
                l = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the second mobile: explicit Show or Hide first, then hidden in View mode only
    ''' when the value is Nothing or "".
    ''' </summary>
    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Mobile2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_Mobile2 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "AddressLine1"
    ''' <summary>
    ''' Tagged with column AddressLine1 and a maximum length of 50, the same limit as AddressLine2,
    ''' Town and County.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return ContactID_ContactLK?.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_AddressLine1), l) Then
                l = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the first address line under the same rule.
    ''' </summary>
    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_AddressLine1 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "AddressLine2"
    ''' <summary>
    ''' Tagged with column AddressLine2 and a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return ContactID_ContactLK?.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_AddressLine2), l) Then
                l = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_AddressLine2 = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "Town"
    ''' <summary>
    ''' Tagged with column Town and a maximum length of 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return ContactID_ContactLK?.Town
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_Town), l) Then
                l = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the town field. For example, in View mode with the lookup missing, Town is
    ''' Nothing and the result is False.
    ''' </summary>
    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ContactID_Town = vbNullString Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region

#Region "County"
    ''' <summary>
    ''' Tagged with column County and a maximum length of 50, and read from ContactID_ContactLK like
    ''' the other contact fields.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return ContactID_ContactLK?.County
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the county field, using UserGetLabelDsc first and the language key County as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ContactID_County), l) Then
                l = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return l
        End Get
    End Property
#End Region

#End Region

End Class
