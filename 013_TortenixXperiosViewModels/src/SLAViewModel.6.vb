' Exposes the contact held in SignedBy_ContactLK as flat, read-only properties for binding on the
' SLA view model, one group of properties per contact column. Each group has a value getter, and
' some of these also have a Label, a Formatted text or a Visible flag. Every getter checks
' Bootstrapper.IsDesignMode first and returns a placeholder, so the designer never touches the
' contact. At run time the values go through null-conditional access, so a missing contact gives
' Nothing or a fixed fallback. Label, Formatted and Visible getters first ask the UserGetLabelDsc,
' UserGetFormattedValue or UserCodeCheckVisibility hooks, keyed by the same "SignedBy_<Column>"
' string, and fall back to built-in rules only when the hook gives no answer.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core

Partial Public Class SLAViewModel

#Region "Properties for SignedBy_ContactLK"

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property [SignedBy_AddressLine2] As String
        Get
            ' In design mode a literal placeholder is returned without reading SignedBy_ContactLK,
            ' so bound controls show visible sample text in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' The null-conditional access gives Nothing when no contact is linked. Later
                ' comparisons with "" treat Nothing as empty, because VB string equality treats
                ' Nothing and "" as equal.
                Return Me.SignedBy_ContactLK?.[AddressLine2]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gives the caption for the AddressLine2 field. An override from the user hook wins over the
    ''' language table.
    ''' </summary>
    Public ReadOnly Property [SignedBy_AddressLine2_Label] As String
        Get
            ' Starts as "" so there is a defined value before the hook is asked to fill it.
            Dim ReturnValue As String = ""
            ' The hook gets first choice using the "SignedBy_"-prefixed key, so a label can be
            ' overridden for this signed-by use without changing the shared "AddressLine2" text.
            If UserGetLabelDsc("SignedBy_AddressLine2", ReturnValue) = False Then
                ' Fallback lookup by the bare column name, with the English caption passed as the
                ' second argument.
                ReturnValue = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the AddressLine2 field is shown. An explicit Hide or Show from the hook
    ''' wins; otherwise the mode and the value decide.
    ''' </summary>
    Public ReadOnly Property [SignedBy_AddressLine2_Visible] As Boolean
        Get
            ' The three-way rule is Hide → False, Show → True, and Notspecified → the built-in
            ' rule below.
            Select Case Me.UserCodeCheckVisibility("SignedBy_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Details mode hides a field because it is empty; a read-only view then
                    ' leaves out blank rows.
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' With no contact linked the value is Nothing, which equals "" here, so
                        ' the field is hidden as well.
                        If Me.[SignedBy_AddressLine2] = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any mode other than Details the field stays visible even when empty,
                        ' so the user can still see where a value would go.
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property [SignedBy_Town] As String
        Get
            ' Design-time placeholder, the same as for the other text columns.
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                ' Nothing when no contact is linked.
                Return Me.SignedBy_ContactLK?.[Town]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hook-first label lookup. The fallback key "Town" and the English text happen to match.
    ''' </summary>
    Public ReadOnly Property [SignedBy_Town_Label] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("SignedBy_Town", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return ReturnValue
        End Get
    End Property
    ''' <summary>
    ''' Example: in Details mode, with no hook answer and Town = "", this gives False; the same data
    ''' in any other mode gives True.
    ''' </summary>
    Public ReadOnly Property [SignedBy_Town_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' Both a blank Town and a missing contact (Nothing) satisfy this test.
                        If Me.[SignedBy_Town] = "" Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property [SignedBy_County] As String
        Get
            ' Design-time placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                ' Passes the contact's County through unchanged, or Nothing with no contact.
                Return Me.SignedBy_ContactLK?.[County]
            End If
        End Get
    End Property
    Public ReadOnly Property [SignedBy_County_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' The override key is "SignedBy_County", not "County", so overrides for other County
            ' fields elsewhere do not apply here.
            If UserGetLabelDsc("SignedBy_County", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_County_Visible] As Boolean
        Get
            ' Same Hide/Show/Notspecified rule as the other text fields, keyed by
            ' "SignedBy_County".
            Select Case Me.UserCodeCheckVisibility("SignedBy_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        If Me.[SignedBy_County] = "" Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property [SignedBy_PostCode] As String
        Get
            ' The MaxLength of 10 in the attribute is metadata only; this getter does not enforce
            ' it at design time or at run time.
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Returns the stored PostCode as-is, or Nothing with no contact.
                Return Me.SignedBy_ContactLK?.[PostCode]
            End If
        End Get
    End Property
    Public ReadOnly Property [SignedBy_PostCode_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Fallback caption is looked up under "PostCode", with "Post Code" as the English
            ' text.
            If UserGetLabelDsc("SignedBy_PostCode", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_PostCode_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Details mode, an empty or missing post code hides the field.
                    If Me.ViewMode = ViewModelMode.Details Then
                        If Me.[SignedBy_PostCode] = "" Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property [SignedBy_CountryCode] As String
        Get
            ' Placeholder for the designer. The attribute's MaxLength of 3 is not checked here
            ' either.
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' Nothing when no contact is linked.
                Return Me.SignedBy_ContactLK?.[CountryCode]
            End If
        End Get
    End Property
    Public ReadOnly Property [SignedBy_CountryCode_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the language table under "CountryCode".
            If UserGetLabelDsc("SignedBy_CountryCode", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_CountryCode_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' A blank country code hides the field only in Details mode.
                        If Me.[SignedBy_CountryCode] = "" Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property [SignedBy_CreatedDate] As Date
        Get
            ' The design-time sample date is built by CDate from text, so it is parsed with the
            ' current culture when the property is read.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The member reached through ?. yields a nullable Date, and If(...) turns a
                ' missing contact into Date.MinValue. That keeps this property non-nullable, with
                ' MinValue meaning "no value".
                Return If(Me.SignedBy_ContactLK?.[CreatedDate], Date.MinValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for CreatedDate. The hook's formatted value wins when it reports True.
    ''' </summary>
    Public ReadOnly Property [SignedBy_CreatedDate_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("SignedBy_CreatedDate", ReturnValue) = False Then
                ' There is no MinValue guard, so with no contact this formats Date.MinValue
                ' instead of returning "". The pattern gives a two-digit day, abbreviated month
                ' and two-digit year, with the month name taken from CurrentUICulture.
                ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.[SignedBy_CreatedDate])
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_CreatedDate_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the "CreatedDate" language entry.
            If UserGetLabelDsc("SignedBy_CreatedDate", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_CreatedDate_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' Date.MinValue is the sentinel set in SignedBy_CreatedDate, so a missing
                        ' contact hides the field in Details mode. A contact whose stored date
                        ' really is MinValue looks the same and is hidden too.
                        If Me.[SignedBy_CreatedDate] = Date.MinValue Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property [SignedBy_ActiveToDate] As Date?
        Get
            ' The design-time sample is a plain Date that is widened to the nullable return type,
            ' so HasValue is True in the designer.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Unlike CreatedDate, there is no sentinel here: a missing contact and a contact
                ' with no ActiveToDate both give Nothing.
                Return Me.SignedBy_ContactLK?.[ActiveToDate]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Blank text when there is no date. Otherwise it uses the same day-month-year pattern and UI
    ''' culture as CreatedDate.
    ''' </summary>
    Public ReadOnly Property [SignedBy_ActiveToDate_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("SignedBy_ActiveToDate", ReturnValue) = False Then
                ' The HasValue guard keeps the result "" for Nothing. String.Format receives the
                ' nullable boxed as its underlying Date, so the date format pattern still applies.
                If Me.[SignedBy_ActiveToDate].HasValue Then
                    ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.[SignedBy_ActiveToDate])
                End If
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_ActiveToDate_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the "ActiveToDate" language entry.
            If UserGetLabelDsc("SignedBy_ActiveToDate", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_ActiveToDate_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' Hidden in Details mode only when there is no date; any actual date,
                        ' however early, shows.
                        If Me.[SignedBy_ActiveToDate].HasValue = False Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property [SignedBy_ContactCategory] As Integer
        Get
            ' The design-time value of 0 maps to "None" in the formatted text, and the Visible
            ' rule hides it in Details mode.
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' With no contact the category falls back to 0, which cannot be told apart from a
                ' stored 0.
                Return If(Me.SignedBy_ContactLK?.[ContactCategory], 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the category number into a name. A hook value wins; otherwise a fixed table is used.
    ''' </summary>
    Public ReadOnly Property [SignedBy_ContactCategory_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("SignedBy_ContactCategory", ReturnValue) = False Then
                ' Each case is a single distinct literal, so the order of the cases does not
                ' affect the result. Only an exact match gives a name; a value that adds two
                ' listed values, such as 1 + 2 = 3, matches nothing and falls to Case Else.
                Select Case Me.[SignedBy_ContactCategory]
                    Case 0
                        ReturnValue = "None"
                    Case 1
                        ReturnValue = "User"
                    Case &H400
                        ReturnValue = "XperiosTeacher"
                    Case 128
                        ReturnValue = "Prospect"
                    Case 16
                        ReturnValue = "Centre"
                    Case 16384
                        ReturnValue = "Repairer"
                    Case 2
                        ReturnValue = "Debtor"
                    Case 256
                        ReturnValue = "ParentGuardian"
                    Case 32
                        ReturnValue = "Teacher"
                    Case 32768
                        ReturnValue = "XperiosCustomer"
                    Case 4
                        ReturnValue = "Crediror"
                    Case 512
                        ReturnValue = "Pupil"
                    Case 64
                        ReturnValue = "Booker"
                    Case 8
                        ReturnValue = "School"
                    Case 8192
                        ReturnValue = "XperiosUser"
                    ' Any value not in the table gives "" rather than the number itself.
                    Case Else
                        ReturnValue = ""
                End Select
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_ContactCategory_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the "ContactCategory" language entry.
            If UserGetLabelDsc("SignedBy_ContactCategory", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_ContactCategory_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' In Details mode a category of 0 hides the field, whether the contact is
                        ' stored with 0 or no contact is linked at all.
                        If Me.[SignedBy_ContactCategory] = 0 Then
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

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_None_Visible] As Boolean
        Get
            ' The per-category Visible properties never read SignedBy_ContactCategory or ViewMode.
            ' Only the hook can hide them, and Notspecified shows them in every mode.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_User_Visible] As Boolean
        Get
            ' Notspecified gives True here, unlike the value fields, so the "User" entry stays
            ' shown even in Details mode when it does not match the contact.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_XperiosTeacher_Visible] As Boolean
        Get
            ' The hook key repeats the category name exactly as it appears in this property's
            ' name.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Prospect_Visible] As Boolean
        Get
            ' The same hook-only rule applies to each category entry; unknown enum values hide it.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Centre_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Repairer_Visible] As Boolean
        Get
            ' Visibility of the Repairer entry depends only on the hook's answer for its key.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Debtor_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_ParentGuardian_Visible] As Boolean
        Get
            ' The ParentGuardian entry follows the same rule.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Teacher_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_XperiosCustomer_Visible] As Boolean
        Get
            ' The XperiosCustomer entry follows the same rule.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Creditor_Visible] As Boolean
        Get
            ' The hook key is "SignedBy_ContactCategory_Creditor"; the key string must match what
            ' the hook expects, or the hook will report Notspecified.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Pupil_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_Booker_Visible] As Boolean
        Get
            ' The Booker entry is shown unless the hook returns Hide or an unhandled value.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_School_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    Public ReadOnly Property [SignedBy_ContactCategory_XperiosUser_Visible] As Boolean
        Get
            ' This is the last per-category flag. It follows the same hook-only rule as the rest.
            Select Case Me.UserCodeCheckVisibility("SignedBy_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property [SignedBy_Notes] As String
        Get
            ' Design-time placeholder. The attribute allows up to 10000 characters, but nothing
            ' here checks that length.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' Nothing when no contact is linked, which counts as empty in the Details check
                ' below.
                Return Me.SignedBy_ContactLK?.[Notes]
            End If
        End Get
    End Property
    Public ReadOnly Property [SignedBy_Notes_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the "Notes" language entry.
            If UserGetLabelDsc("SignedBy_Notes", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_Notes_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' In Details mode, empty or missing notes hide the field.
                        If Me.[SignedBy_Notes] = "" Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property [SignedBy_ZendevioContactID] As Guid?
        Get
            ' The design-time value is a parsed Guid rather than Nothing, so HasValue is True and
            ' the field counts as present in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Stays Nothing when no contact is linked; no fallback Guid is used.
                Return Me.SignedBy_ContactLK?.[ZendevioContactID]
            End If
        End Get
    End Property
    Public ReadOnly Property [SignedBy_ZendevioContactID_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the "ZendevioContactID" language entry.
            If UserGetLabelDsc("SignedBy_ZendevioContactID", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_ZendevioContactID_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' Only HasValue is tested, so any Guid the contact holds, whatever its
                        ' content, keeps the field visible in Details mode.
                        If Me.[SignedBy_ZendevioContactID].HasValue = False Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property [SignedBy_BusinessType] As Guid?
        Get
            ' As with ZendevioContactID, the design-time value is a parsed Guid, so HasValue is
            ' True in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Like ZendevioContactID, this gives Nothing when no contact is linked.
                Return Me.SignedBy_ContactLK?.[BusinessType]
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for BusinessType. It is looked up under "BusinessType" with "Business Type" as the
    ''' English text.
    ''' </summary>
    Public ReadOnly Property [SignedBy_BusinessType_Label] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("SignedBy_BusinessType", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_BusinessType_Visible] As Boolean
        Get
            ' Follows the same three-way hook rule as the other fields.
            Select Case Me.UserCodeCheckVisibility("SignedBy_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' As for ZendevioContactID, only the absence of a value hides this
                        ' field in Details mode.
                        If Me.[SignedBy_BusinessType].HasValue = False Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property [SignedBy_Longitude] As Single
        Get
            ' The design-time value of 1 is non-zero, so the Visible rule below shows it in
            ' Details mode in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing contact falls back to 0, the same value the Visible check uses to mean
                ' "none".
                Return If(Me.SignedBy_ContactLK?.[Longitude], 0)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for Longitude. The hook's value wins if the hook supplies one.
    ''' </summary>
    Public ReadOnly Property [SignedBy_Longitude_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("SignedBy_Longitude", ReturnValue) = False Then
                ' No format provider is passed, so the current culture (not CurrentUICulture, as
                ' the date fields use) chooses the decimal separator; for example, 1.5 shows as
                ' "1,5" under a culture that uses a comma. No precision is set, so the default
                ' Single text is used.
                ReturnValue = String.Format("{0}", Me.[SignedBy_Longitude])
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_Longitude_Label] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetLabelDsc("SignedBy_Longitude", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_Longitude_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' This is an exact equality test with 0.0F, so a real coordinate of
                        ' exactly zero is hidden in Details mode, just like a missing contact.
                        If Me.[SignedBy_Longitude] = 0.0F Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property [SignedBy_Latitude] As Single
        Get
            ' The design-time value of 1 makes the field count as present in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Falls back to 0 when no contact is linked.
                Return If(Me.SignedBy_ContactLK?.[Latitude], 0)
            End If
        End Get
    End Property
    Public ReadOnly Property [SignedBy_Latitude_Formatted] As String
        Get
            Dim ReturnValue As String = ""
            If UserGetFormattedValue("SignedBy_Latitude", ReturnValue) = False Then
                ' Formatted with the current culture, the same way as Longitude.
                ReturnValue = String.Format("{0}", Me.[SignedBy_Latitude])
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_Latitude_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the "Latitude" language entry.
            If UserGetLabelDsc("SignedBy_Latitude", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return ReturnValue
        End Get
    End Property
    Public ReadOnly Property [SignedBy_Latitude_Visible] As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignedBy_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.Details Then
                        ' In Details mode, an exact 0.0F hides the field, whether it is stored or
                        ' comes from the fallback.
                        If Me.[SignedBy_Latitude] = 0.0F Then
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

    'Do not delete these 3 lines.
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property [SignedBy_BlockAllCommunication] As Boolean
        Get
            ' The design-time value is False, the same value a missing contact gives at run time.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(...) maps a missing contact to False, so callers get a plain Boolean and
                ' never Nothing.
                Return If(Me.SignedBy_ContactLK?.[BlockAllCommunication], False)
            End If
        End Get
    End Property
    Public ReadOnly Property [SignedBy_BlockAllCommunication_Label] As String
        Get
            Dim ReturnValue As String = ""
            ' Hook override first, then the "BlockAllCommunication" language entry with its
            ' English caption.
            If UserGetLabelDsc("SignedBy_BlockAllCommunication", ReturnValue) = False Then
                ReturnValue = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

End Class
