' Exposes fields of the record held in ReportAuthorisedBy_ContactLK as read-only properties of
' ReportPupilViewModel, in the shape a bound form or report needs. Each field gets a value getter,
' a _Label getter and usually a _Visible getter, and some also get a _Formatted getter. Every
' value getter reads through ReportAuthorisedBy_ContactLK at the time of the call, and the label,
' formatted and visibility getters call that value getter in turn, so nothing is cached and all of
' them follow the current record. Label and formatted text first ask the user hooks
' UserGetLabelDsc and UserGetFormattedValue and use built-in defaults only when the hook returns
' False. Visibility first asks UserCodeCheckVisibility and falls back to a rule based on ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

#Region " ReportAuthorisedBy_AddressLine2 "

    ''' <summary>
    ''' The attribute names the tblContact column behind this property and a 50-character limit. The
    ''' getter does not enforce that limit; it only reads.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ReportAuthorisedBy_AddressLine2 As String
        Get
            ' In design mode a placeholder string is returned before ReportAuthorisedBy_ContactLK
            ' is touched, so a designer can show text with no record loaded. The placeholder is
            ' not empty, so the View-mode test in the _Visible getter keeps the field shown at
            ' design time.
            If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
            ' The null-conditional operator returns Nothing when ReportAuthorisedBy_ContactLK is
            ' Nothing, so a missing record gives Nothing here instead of an exception.
            Return ReportAuthorisedBy_ContactLK?.AddressLine2
        End Get
    End Property
    ''' <summary>
    ''' The label text comes from a per-property user override if one exists, and otherwise from the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_AddressLine2_Label As String
        Get
            ' strLabel starts empty so that it holds a defined value when it is handed to the
            ' hook.
            Dim strLabel As String = ""
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_AddressLine2", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two tiers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Notspecified hands the decision to the ViewMode rule.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_AddressLine2_Visible As Boolean
        Get

            ' The check runs on every read of the property, so an override whose answer depends on
            ' other state takes effect on the next read.
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_AddressLine2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Under Notspecified, only View mode can hide the field, and only when it has
                    ' no value. Edit and Create return True whatever the value is.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing and "" as equal. So both a missing
                            ' record (Nothing from the value getter) and an empty address line
                            ' hide the field. A single space does not hide it, because " " is not
                            ' equal to "".
                            If (Me.ReportAuthorisedBy_AddressLine2 = "") Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    ' Reached when View mode found a value, or when ViewMode matched none of the
                    ' three Case lines. Both paths show the field.
                    Return True

            End Select
            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' Case lines matches; that result hides the field.
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_Town "

    ''' <summary>
    ''' Same tblContact column limit of 50 characters as AddressLine2.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ReportAuthorisedBy_Town As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
            ' The value is read fresh through ReportAuthorisedBy_ContactLK on each call. If that
            ' reference is replaced, the next read returns the new record's Town.
            Return ReportAuthorisedBy_ContactLK?.Town
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Town_Label As String
        Get
            Dim strLabel As String = ""
            ' The key and the default text are both "Town" here. The second argument is only the
            ' default passed alongside the key.
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_Town", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("Town", "Town")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Town_Visible As Boolean
        Get

            ' The same key string is used for the label hook in this region, so one name
            ' identifies the field to both user hooks.
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Town")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Example: in View mode with Town equal to Nothing, the comparison
                            ' Nothing = "" is True and the getter returns False. With any
                            ' non-empty text it falls through to Return True.
                            If (Me.ReportAuthorisedBy_Town = "") Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            ' As in the other regions, only an unmatched CheckVisibilityEnum value reaches this
            ' line.
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_County "

    ''' <summary>
    ''' County follows the AddressLine2 pattern exactly, including the 50-character column limit.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ReportAuthorisedBy_County As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
            ' Returns Nothing when no record is loaded, which the View-mode test below treats as
            ' empty.
            Return ReportAuthorisedBy_ContactLK?.County
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_County_Label As String
        Get
            Dim strLabel As String = ""
            ' If UserGetLabelDsc has no override for "ReportAuthorisedBy_County", the language key
            ' "County" supplies the text.
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_County", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("County", "County")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_County_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_County")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only View mode with an empty or Nothing county hides the field. A
                            ' Hide override hides it in every mode, and a Show override shows it
                            ' even when empty.
                            If (Me.ReportAuthorisedBy_County = "") Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_PostCode "

    ''' <summary>
    ''' The post code column has a tighter limit of 10 characters.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ReportAuthorisedBy_PostCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
            ' Read directly from the record, without trimming or reformatting.
            Return ReportAuthorisedBy_ContactLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_PostCode_Label As String
        Get
            Dim strLabel As String = ""
            ' The language key "PostCode" has no space, while the default text "Post Code" does.
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_PostCode", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_PostCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_PostCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Whitespace-only post codes are not equal to "" and so stay visible
                            ' in View mode.
                            If (Me.ReportAuthorisedBy_PostCode = "") Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_CountryCode "

    ''' <summary>
    ''' The country code column allows at most 3 characters.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ReportAuthorisedBy_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CountryCode Value)"
            ' The stored code is returned as is; nothing here maps it to a country name.
            Return ReportAuthorisedBy_ContactLK?.CountryCode
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_CountryCode_Label As String
        Get
            Dim strLabel As String = ""
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_CountryCode", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_CountryCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_CountryCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An empty code hides the field in View mode, exactly like the address
                            ' text fields.
                            If (Me.ReportAuthorisedBy_CountryCode = "") Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_CreatedDate "

    ''' <summary>
    ''' Non-string columns carry no MaxLength argument.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ReportAuthorisedBy_CreatedDate As Date
        Get
            ' The design-mode value is produced by converting text to Date at run time, not by a
            ' date literal.
            If Bootstrapper.IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            ' The null-conditional yields a nullable Date, and the Return converts it to the
            ' non-nullable Date the property declares. So this property, unlike
            ' ReportAuthorisedBy_ActiveToDate, cannot report "no value".
            Return ReportAuthorisedBy_ContactLK?.CreatedDate
        End Get
    End Property
    ''' <summary>
    ''' Returns display text for the created date, either from the user hook or from the fixed
    ''' pattern below.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_CreatedDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' The pattern "dd-MMM-yy" gives a two-digit day, the month abbreviation and a
            ' two-digit year, separated by hyphens. The month abbreviation comes from the thread's
            ' CurrentUICulture, not CurrentCulture, so it follows the UI language setting.
            If (Me.UserGetFormattedValue("ReportAuthorisedBy_CreatedDate", strFormatted) = False) Then strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ReportAuthorisedBy_CreatedDate)
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_CreatedDate_Label As String
        Get
            Dim strLabel As String = ""
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_CreatedDate", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_CreatedDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_CreatedDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing a Date with Nothing compares it with Date's default value
                            ' (DateTime.MinValue). So in View mode only that default hides the
                            ' field, and any other date shows it.
                            If (Me.ReportAuthorisedBy_CreatedDate = Nothing) Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_ActiveToDate "

    ''' <summary>
    ''' Unlike CreatedDate, this column is exposed as a nullable Date.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ReportAuthorisedBy_ActiveToDate As Date?
        Get
            ' The converted Date is widened to Date? on return, so design mode always supplies a
            ' value.
            If Bootstrapper.IsDesignMode = True Then Return CType("01-Jan-2000", Date)
            ' A missing record and a record with no ActiveToDate both produce Nothing here, and
            ' the getters below cannot tell the two apart.
            Return ReportAuthorisedBy_ContactLK?.ActiveToDate
        End Get
    End Property
    ''' <summary>
    ''' Gives the formatted end date, or an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ActiveToDate_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' The user hook gets the first chance to supply the text. The default formatting runs
            ' only when the hook returns False.
            If (Me.UserGetFormattedValue("ReportAuthorisedBy_ActiveToDate", strFormatted) = False) Then
                ' Formatting happens only when a value is present, so a null date leaves
                ' strFormatted as "" instead of passing Nothing to String.Format. The same
                ' dd-MMM-yy pattern and UI culture as CreatedDate are used.
                If (Me.ReportAuthorisedBy_ActiveToDate.HasValue = True) Then strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ReportAuthorisedBy_ActiveToDate)
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ActiveToDate_Label As String
        Get
            Dim strLabel As String = ""
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_ActiveToDate", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ActiveToDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ActiveToDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Is Nothing on a nullable Date is True exactly when it has no value.
                            ' That covers both a missing record and an unset date.
                            If (Me.ReportAuthorisedBy_ActiveToDate Is Nothing) Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_ContactCategory "

    ''' <summary>
    ''' The category is stored and exposed as a plain Integer, not as
    ''' ContactModel.ContactCategoryEnum.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory As Integer
        Get
            ' Nothing converted to Integer is 0, so design mode reports 0. The View-mode test
            ' below therefore hides the field at design time, unlike the text fields.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' The nullable Integer from the null-conditional is converted to the declared Integer
            ' on return.
            Return ReportAuthorisedBy_ContactLK?.ContactCategory
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored integer into text, unless the user hook supplies its own.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Formatted As String
        Get
            Dim strFormatted As String = ""
            If (Me.UserGetFormattedValue("ReportAuthorisedBy_ContactCategory", strFormatted) = False) Then
                ' Each enum member is cast to Integer so it can be compared with the Integer
                ' property. The texts returned are fixed English member names and are not passed
                ' through XperiosLanguage, unlike the labels.
                Select Case Me.ReportAuthorisedBy_ContactCategory
                    Case CInt(ContactModel.ContactCategoryEnum.None)
                        strFormatted = "None"
                    Case CInt(ContactModel.ContactCategoryEnum.User)
                        strFormatted = "User"
                    Case CInt(ContactModel.ContactCategoryEnum.Debtor)
                        strFormatted = "Debtor"
                    Case CInt(ContactModel.ContactCategoryEnum.Creditor)
                        strFormatted = "Creditor"
                    Case CInt(ContactModel.ContactCategoryEnum.School)
                        strFormatted = "School"
                    Case CInt(ContactModel.ContactCategoryEnum.Centre)
                        strFormatted = "Centre"
                    Case CInt(ContactModel.ContactCategoryEnum.Teacher)
                        strFormatted = "Teacher"
                    Case CInt(ContactModel.ContactCategoryEnum.Prospect)
                        strFormatted = "Prospect"
                    Case CInt(ContactModel.ContactCategoryEnum.Booker)
                        strFormatted = "Booker"
                    Case CInt(ContactModel.ContactCategoryEnum.ParentGuardian)
                        strFormatted = "ParentGuardian"
                    Case CInt(ContactModel.ContactCategoryEnum.Pupil)
                        strFormatted = "Pupil"
                    Case CInt(ContactModel.ContactCategoryEnum.XperiosUser)
                        strFormatted = "XperiosUser"
                    Case CInt(ContactModel.ContactCategoryEnum.Repairer)
                        strFormatted = "Repairer"
                    Case CInt(ContactModel.ContactCategoryEnum.XperiosTeacher)
                        strFormatted = "XperiosTeacher"
                    Case CInt(ContactModel.ContactCategoryEnum.XperiosCustomer)
                        strFormatted = "XperiosCustomer"
                    ' Any integer matching none of the fifteen Case values gives an empty string
                    ' instead of an error.
                    Case Else
                        strFormatted = ""
                End Select
            End If
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Label As String
        Get
            Dim strLabel As String = ""
            ' Key "ContactCategory" with default text "Contact Category".
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_ContactCategory", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The test is on the raw integer 0, not on a named enum member. So a
                            ' record whose category is 0 has the field hidden in View mode.
                            If (Me.ReportAuthorisedBy_ContactCategory = 0) Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This and the following per-member getters let UserCodeCheckVisibility hide single category
    ''' choices through keys of the form "ReportAuthorisedBy_ContactCategory_" plus the member name.
    ''' They do not look at ViewMode or the current category, and Notspecified always shows the
    ''' choice.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_None")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_User_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_User")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' These getters are not in the same order as the Select in the _Formatted getter, so look a
    ''' member up by name rather than by position.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_XperiosTeacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Prospect")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Centre")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Repairer")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_ParentGuardian")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Teacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_XperiosCustomer")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Creditor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Pupil")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_Booker")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_School_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_School")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Like the others, this returns False only for a CheckVisibilityEnum value that none of its
    ''' Case lines matches.
    ''' </summary>
    Public ReadOnly Property ReportAuthorisedBy_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ContactCategory_XperiosUser")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_Notes "

    ''' <summary>
    ''' Notes allows up to 10000 characters, far more than the other text columns.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ReportAuthorisedBy_Notes As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
            ' The whole notes text is returned, with no truncation for display.
            Return ReportAuthorisedBy_ContactLK?.Notes
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Notes_Label As String
        Get
            Dim strLabel As String = ""
            ' Both the key and the default text are "Notes".
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_Notes", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Notes_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Notes")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Empty or Nothing notes hide the field in View mode. Long notes are
                            ' always shown, whatever their length.
                            If (Me.ReportAuthorisedBy_Notes = "") Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_ZendevioContactID "

    ''' <summary>
    ''' The ID is exposed as a nullable Guid, so a record without one reports Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ReportAuthorisedBy_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed, non-null Guid, so the Is Nothing test below keeps the
            ' field visible there.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The ID passes through as the record holds it.
            Return ReportAuthorisedBy_ContactLK?.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ZendevioContactID_Label As String
        Get
            Dim strLabel As String = ""
            ' The key "ZendevioContactID" is the column name without the prefix.
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_ZendevioContactID", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_ZendevioContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_ZendevioContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only a null ID hides the field in View mode. Any Guid that is
                            ' present, whatever its value, counts as set.
                            If (Me.ReportAuthorisedBy_ZendevioContactID Is Nothing) Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_BusinessType "

    ''' <summary>
    ''' BusinessType is held as a nullable Guid rather than as text or an integer.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ReportAuthorisedBy_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The raw identifier is returned; nothing here turns it into a readable name.
            Return ReportAuthorisedBy_ContactLK?.BusinessType
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_BusinessType_Label As String
        Get
            Dim strLabel As String = ""
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_BusinessType", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_BusinessType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_BusinessType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field hides only when no identifier is present.
                            If (Me.ReportAuthorisedBy_BusinessType Is Nothing) Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_Longitude "

    ''' <summary>
    ''' Longitude is a Single, so the null-conditional result is converted to a non-nullable value
    ''' on return.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ReportAuthorisedBy_Longitude As Single
        Get
            ' The non-zero design-mode value keeps the View-mode test below from hiding the field
            ' at design time.
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return ReportAuthorisedBy_ContactLK?.Longitude
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Longitude_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' String interpolation formats with the thread's CurrentCulture, while the dates in
            ' this class use CurrentUICulture. Example: 1.5 shows as "1.5" under a culture with a
            ' dot as the decimal separator and as "1,5" under one with a comma.
            If (Me.UserGetFormattedValue("ReportAuthorisedBy_Longitude", strFormatted) = False) Then strFormatted = $"{Me.ReportAuthorisedBy_Longitude}"
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Longitude_Label As String
        Get
            Dim strLabel As String = ""
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_Longitude", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Longitude_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ReportAuthorisedBy_Longitude")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For a Single, Nothing means 0. So a longitude of exactly 0 is
                            ' treated as unset and hidden in View mode, just like a missing
                            ' record.
                            If (Me.ReportAuthorisedBy_Longitude = Nothing) Then Return False

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Create
                            Return True

                    End Select
                    Return True

            End Select
            Return False
        End Get
    End Property

#End Region

#Region " ReportAuthorisedBy_Latitude "

    ''' <summary>
    ''' Latitude mirrors Longitude: a Single read from the same record.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ReportAuthorisedBy_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The value is returned at Single precision, as the property type sets.
            Return ReportAuthorisedBy_ContactLK?.Latitude
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Latitude_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' Culture-dependent decimal separator, as in the Longitude text above.
            If (Me.UserGetFormattedValue("ReportAuthorisedBy_Latitude", strFormatted) = False) Then strFormatted = $"{Me.ReportAuthorisedBy_Latitude}"
            Return strFormatted
        End Get
    End Property
    Public ReadOnly Property ReportAuthorisedBy_Latitude_Label As String
        Get
            Dim strLabel As String = ""
            ' If the hook declines, the key and the default text are both "Latitude".
            If (Me.UserGetLabelDsc("ReportAuthorisedBy_Latitude", strLabel) = False) Then strLabel = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            Return strLabel
        End Get
    End Property

#End Region

End Class
