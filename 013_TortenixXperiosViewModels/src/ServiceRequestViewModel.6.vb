' Adds read-only display properties to the service-request view model for fields of the
' activity-rate lookup and the booker contact lookup. Each field has a group of getters: a value,
' sometimes a formatted text, a label and a visibility flag. Value getters read
' ActivityRate_ActivityRateLK or Booker_BookerLK at run time and return fixed placeholders while
' Bootstrapper.IsDesignMode is set, so a designer shows sample data without a loaded record.
' Label, format and visibility getters first ask the user hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility, keyed by the value property's name, and use
' built-in defaults only when the hook gives no answer. Nothing is cached here, so every read goes
' back to whichever lookup object is current.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo.Agent
Imports Tortenix.Xperios.Core

Partial Public Class ServiceRequestViewModel

#Region "Edge of Care Referral Forms 27032025"
#End Region

#Region "Debt Advice ERF Forms 14012025"



#End Region

#Region "Referred Service"

    ''' <summary>
    ''' Caption for the direct-tuition discount. A caption from UserGetLabelDsc wins. When that call
    ''' returns False, the text comes from XperiosLanguage under the key
    ''' "DiscountIfPupilInDirectSchoolTuition", with the spaced English wording passed as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            ' Starts empty and is handed to UserGetLabelDsc, which may fill it. It is returned
            ' unchanged only when that call reports True.
            Dim strLabel As String = ""
            ' NameOf yields the exact text "ActivityRate_DiscountIfPupilInDirectSchoolTuition", so
            ' any stored label override must use that name. Renaming the property changes the key
            ' that is looked up.
            If Me.UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the direct-tuition discount is shown. The user hook's answer comes first,
    ''' and the view-mode rule below applies only when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no user rule, update screens hide a discount of exactly 0, so 0.1 shows and
                ' 0 hides. List, add and any other mode always show it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                ' Any enum value other than Hide, Show or Notspecified hides the field rather than
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this value to column DiscountIfPupilInIndirectSchoolTuition of
    ''' tblActivityRate. In design mode the fixed value 1 is returned instead of reading the lookup.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional read only reaches the lookup's property when
                ' ActivityRate_ActivityRateLK is set. The result is then converted to Single on
                ' return.
                Return If(ActivityRate_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition, Nothing)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text for the indirect-tuition discount. A user formatter wins. Otherwise "P2"
    ''' multiplies by 100 and keeps two decimals, so 0.125 shows as "12.50%" under en-US and the
    ''' design-mode value 1 shows as "100.00%".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' When UserGetFormattedValue returns True, its text is used as is and the percent
            ' formatting below is skipped entirely.
            If Me.UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), strFormatted) = False Then
                strFormatted = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End If

            Return strFormatted
        End Get
    End Property
    ''' <summary>
    ''' Same label lookup as the direct-tuition caption, but keyed by NameOf of the indirect-tuition
    ''' value and the localisation key "DiscountIfPupilInIndirectSchoolTuition".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the indirect-tuition discount, decided by the user hook first and then by
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only UpdateItem mode looks at the value. The comparison reads the value
                    ' getter again, so it uses the same lookup, or the design placeholder 1, which
                    ' is non-zero and therefore visible.
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        ' A discount of exactly 0 hides the field on update screens. Any other
                        ' value, including a negative one, keeps it visible.
                        If Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Group discount from column DiscountIfPupilInGroup of tblActivityRate. It follows the same
    ''' design-mode placeholder of 1 and the same null-conditional lookup read as the other
    ''' discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(ActivityRate_ActivityRateLK?.DiscountIfPupilInGroup, Nothing)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Percent text for the group discount. For example, 0.05 becomes "5.00%" under en-US unless
    ''' UserGetFormattedValue supplies its own text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Me.UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInGroup), strFormatted) = False Then
                strFormatted = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInGroup)
            End If

            Return strFormatted
        End Get
    End Property
    ''' <summary>
    ''' Caption for the group discount: a user override first, otherwise the localised
    ''' "DiscountIfPupilInGroup" string.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInGroup), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Group discount visibility: an explicit Show or Hide from the user hook wins. Without one,
    ''' only a zero value on an update screen hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.ActivityRate_DiscountIfPupilInGroup = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Billing method is a one-character code, matching MaxLength:=1 on column BillingMethod of
    ''' tblActivityRate. Design mode returns "D", which formats as "Diary".
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                ' Being a String, this is Nothing whenever ActivityRate_ActivityRateLK is Nothing.
                ' The formatting and visibility getters below handle that case.
                Return ActivityRate_ActivityRateLK?.BillingMethod
            End If

        End Get
    End Property
    ''' <summary>
    ''' Turns the stored billing code into readable text, unless UserGetFormattedValue already
    ''' provided one.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim strFormatted As String = ""
            If Me.UserGetFormattedValue(NameOf(ActivityRate_BillingMethod), strFormatted) = False Then
                ' A missing code gives empty text rather than reaching the Select Case.
                If ActivityRate_BillingMethod Is Nothing Then
                    strFormatted = ""
                Else
                    ' Only "D" and "S" have names. Any other code, such as "X" or an empty string,
                    ' formats as empty text.
                    Select Case ActivityRate_BillingMethod
                        Case "D" : strFormatted = "Diary"
                        Case "S" : strFormatted = "Schedule"
                        Case Else : strFormatted = ""
                    End Select
                End If
            End If

            Return strFormatted
        End Get
    End Property
    ''' <summary>
    ''' Caption for the billing method, falling back to the localised "BillingMethod" string when no
    ''' user label exists.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ActivityRate_BillingMethod), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Billing method visibility: the user hook first, then a hide-when-empty rule on update
    ''' screens.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(ActivityRate_BillingMethod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        ' The VB = operator treats Nothing as equal to "". So on an update screen
                        ' the field hides both for an empty code and when the lookup is missing.
                        If Me.ActivityRate_BillingMethod = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Diary" choice. The key is a literal string because it names an option,
    ''' not a value property. With no user rule it is always shown, whatever the view mode or the
    ''' current code.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'default for all other view mode is true
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Schedule" choice. It follows the same rules as the Diary option: only an
    ''' explicit Hide or an unrecognised hook result hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True 'default for all other view mode is true
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Caption for the archive element, keyed by the literal "ActivityRate_Archive" for user
    ''' overrides and by "Archive" for the localised fallback.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc("ActivityRate_Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Archive visibility. The user hook can hide it; otherwise it stays visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no user rule the element shows in
                    ' ListItem and every other mode alike. Only a hook answer of Hide, or an
                    ' unknown enum value, hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ItemViewMode.ListItem : Return True
                        Case Else
                            Return True 'default for all other view mode is true
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region



#Region "Booker"

    ''' <summary>
    ''' Booker contact name from tblContact.ContactName (MaxLength 100). Design mode shows the
    ''' bracketed placeholder text; at run time it is Nothing when Booker_BookerLK is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return Booker_BookerLK?.ContactName
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the booker's contact name, using the localised "ContactName" key when no user
    ''' label is defined.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_ContactName), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Contact name visibility: a user rule first, then hidden on update screens when the name is
    ''' empty or missing.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        ' Because Nothing compares equal to "" here, an update screen with no
                        ' booker loaded hides this field too.
                        If Me.Booker_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker's Individual flag from tblContact. Design mode returns False, so designers see an
    ''' unticked state.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Booker_BookerLK?.Individual, Nothing)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the Individual flag, falling back to the localised "Individual" string.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_Individual), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike most booker fields, the Individual flag has no value-based hiding. With no user rule
    ''' it is visible in every mode, so a False value still shows on update screens.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True; the ListItem case gives the same result as all
                    ' other modes.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ItemViewMode.ListItem : Return True
                        Case Else
                            Return True 'default for all other view mode is true
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker contact category as an Integer from tblContact. The design placeholder is 1.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Booker_BookerLK?.ContactCategory, Nothing)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the contact category, with "ContactCategory" as the localised fallback key.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_ContactCategory), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Contact category visibility: a category of 0 hides it on update screens, and any non-zero
    ''' category, such as the design value 1, shows.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_ContactCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker title, limited to 10 characters by its column metadata. Design mode returns a
    ''' bracketed placeholder, which is non-empty and therefore visible.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Return Booker_BookerLK?.Title
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the title, falling back to the localised "Title" text.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_Title), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Title visibility: hidden on update screens when the title is empty or missing, unless the
    ''' user hook says Show.
    ''' </summary>
    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker first name (MaxLength 30), read straight from the booker lookup with no trimming or
    ''' formatting.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Booker_BookerLK?.FirstName
            End If

        End Get
    End Property
    ''' <summary>
    ''' First-name caption: a user label, else the localised "FirstName" string.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_FirstName), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' First-name visibility. An empty or missing name hides it only in UpdateItem mode; add and
    ''' list screens still show the empty field.
    ''' </summary>
    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker last name (MaxLength 30), with the same design placeholder pattern and
    ''' null-conditional read as the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return Booker_BookerLK?.LastName
            End If

        End Get
    End Property
    ''' <summary>
    ''' Last-name caption: a user label, else the localised "LastName" string.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_LastName), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Last-name visibility follows the user hook first, then the update-screen empty check.
    ''' </summary>
    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First address line (MaxLength 50) of the booker contact.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return Booker_BookerLK?.AddressLine1
            End If

        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_AddressLine1), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second address line (MaxLength 50) of the booker contact.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return Booker_BookerLK?.AddressLine2
            End If

        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_AddressLine2), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return strLabel
        End Get
    End Property
    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker town (MaxLength 50), read from the booker lookup.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return Booker_BookerLK?.Town
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the town, with "Town" as both the localisation key and its default text.
    ''' </summary>
    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_Town), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Town visibility: a blank or missing town hides it in UpdateItem mode; any other mode shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker county (MaxLength 50), read from the booker lookup.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return Booker_BookerLK?.County
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the county, localised under "County" when no user label is given.
    ''' </summary>
    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_County), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' County visibility: an explicit user Show keeps it visible even when the county is empty on
    ''' an update screen.
    ''' </summary>
    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker post code, limited to 10 characters by its column metadata.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return Booker_BookerLK?.PostCode
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the post code, localised under "PostCode" with "Post Code" as the default text.
    ''' </summary>
    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_PostCode), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Post code visibility: it hides on update screens when the post code is empty or the booker
    ''' is missing.
    ''' </summary>
    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker email (MaxLength 100), returned as stored with no validation here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return Booker_BookerLK?.Email
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the email, falling back to the localised "Email" string.
    ''' </summary>
    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_Email), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Email", "Email")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Email visibility: an empty address hides it on update screens unless the user hook forces
    ''' Show.
    ''' </summary>
    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker's first mobile number (MaxLength 20), held as text rather than a number.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return Booker_BookerLK?.Mobile1
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the first mobile number, localised under "Mobile1".
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_Mobile1), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Mobile number visibility: the user hook first, then hidden when empty in UpdateItem mode.
    ''' </summary>
    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker's first landline number (MaxLength 20), held as text.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return Booker_BookerLK?.LandLine1
            End If

        End Get
    End Property
    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_LandLine1), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Landline visibility: it hides on update screens when blank and shows in other modes.
    ''' </summary>
    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        If Me.Booker_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid from tblContact.ZendevioContactID. Design mode returns a fixed parsed Guid; at
    ''' run time it is Nothing when either the lookup or its stored value is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(Booker_BookerLK?.ZendevioContactID, Nothing)
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the Zendevio contact id, falling back to the localised "ZendevioContactID"
    ''' string.
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim strLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(Booker_ZendevioContactID), strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Zendevio id, decided by the user hook and then by whether a value exists.
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Booker_ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ItemViewMode.UpdateItem Then
                        ' A nullable Guid is tested with Is Nothing instead of an empty-string or
                        ' zero check. Any present value, including the design-mode placeholder,
                        ' keeps the field visible on update screens.
                        If Me.Booker_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True 'default for all other view mode is true
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker's BlockAllCommunication flag from tblContact. Design mode returns False; at run time
    ''' it comes from the booker lookup through the same null-conditional read as Booker_Individual.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(Booker_BookerLK?.BlockAllCommunication, Nothing)
            End If

        End Get
    End Property


#End Region

End Class
