' Exposes read-only display fields for a group member, taken from related records: an audition
' applicant, a booker contact and two bursaries. Each field comes as a value, a label and a
' visibility flag, and the paid amount also has a currency string. Value getters return a fixed
' placeholder when Bootstrapper.IsDesignMode is set. Otherwise they read through the matching
' lookup object with ?., so a missing lookup gives Nothing, zero or False instead of throwing.
' Label and visibility getters consult user-code hooks before their defaults, and nothing is
' cached, so each read walks the lookup again.
Imports Tortenix.Xperios.Core


Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Visibility flag for the applicant's transaction value. It follows the same three-way
    ''' decision that every _Visible getter below uses.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_TransValue_Visible As Boolean
        Get
            ' The user-code hook is asked first, so a Hide or Show answer overrides the view mode
            ' and the field's contents.
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only branch that looks at the data. The two fixed answers
                ' above never read the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty fields are hidden only in View mode. In any other mode the field stays
                    ' visible, so it can still be seen and filled while its value is zero.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Worked case: in View mode with a value of 0 this returns False. The same
                        ' 0 in a non-View mode reaches the Else branch and returns True.
                        If Me.InviteAuditionApplicant_TransValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three named ones hides the field, so a new
                ' visibility value added later defaults to hidden here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the column name PaidValue for this field. No table name is given here,
    ''' unlike the tblContact and tblBursary fields below.
    ''' </summary>
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property InviteAuditionApplicant_PaidValue As Decimal
        Get
            ' In design mode the Integer literal 1 is widened to Decimal 1, so a designer preview
            ' shows a non-zero amount and the visible flag stays True.
            If Bootstrapper.IsDesignMode Then Return 1
            ' When there is no applicant lookup, ?. yields Nothing and If substitutes 0D. A
            ' missing applicant and a real zero payment therefore look the same to the visibility
            ' check.
            Return If(Me.InviteAuditionApplicant_AuditionApplicantLK?.PaidValue, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the paid amount, with a user-code override taking priority.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_PaidValue_Formatted As String
        Get
            Dim strValue As String = ""
            ' When the hook returns True, the result is whatever it left in strValue. If it
            ' returns True without setting strValue, an empty string comes back rather than the
            ' default format.
            If UserGetFormattedValue("InviteAuditionApplicant_PaidValue", strValue) Then Return strValue
            ' The c format uses the current thread culture. For example, 12.5 gives "$12.50" under
            ' en-US and "£12.50" under en-GB, and a missing applicant shows as a zero amount
            ' rather than blank.
            Return String.Format("{0:c}", Me.InviteAuditionApplicant_PaidValue)
        End Get
    End Property

    ''' <summary>
    ''' Label pattern shared by every _Label getter: a per-field override key checked first, then a
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_PaidValue_Label As String
        Get
            Dim strValue As String = ""
            ' The override key is the full prefixed property name. This lets two fields that share
            ' a language key still be relabelled separately.
            If UserGetLabelDsc("InviteAuditionApplicant_PaidValue", strValue) Then Return strValue
            ' The first argument is the language key and the second is the English fallback text
            ' passed to XperiosLanguage.
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property

    ''' <summary>
    ''' Paid value visibility. Because a missing applicant yields 0D, View mode hides this field
    ''' both for unpaid applicants and when no applicant is linked.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Decimal comparison against the Integer 0, so 0.00 also counts as empty
                        ' and hides the field in View mode.
                        If Me.InviteAuditionApplicant_PaidValue = 0 Then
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
    ''' The attribute names the tblContact table, the ContactName column and a maximum length of
    ''' 100. The getter itself does not enforce that length.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Booker_ContactName As String
        Get
            ' Design-time placeholder text. It is non-empty, so the matching _Visible getter shows
            ' the field in a designer preview.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            ' No If fallback is applied for strings, so a missing booker returns Nothing rather
            ' than an empty string. Bound controls receive Nothing in that case.
            Return Me.Booker_BookerLK?.ContactName
        End Get
    End Property


    Public ReadOnly Property Booker_ContactName_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_ContactName", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property


    ''' <summary>
    ''' Contact name visibility, with the same hook-first decision as above.
    ''' </summary>
    Public ReadOnly Property Booker_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = on strings treats Nothing as equal to "". So this test hides the
                        ' field in View mode both when the name is blank and when no booker is
                        ' linked.
                        If Me.Booker_ContactName = "" Then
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
    ''' Boolean flag read from the booker contact.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Booker_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing booker reads as False, which cannot be told apart from a booker whose
            ' Individual flag is False.
            Return If(Me.Booker_BookerLK?.Individual, False)
        End Get
    End Property


    Public ReadOnly Property Booker_Individual_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_Individual", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property


    ''' <summary>
    ''' Boolean fields such as this one have no emptiness test, since False is a real value.
    ''' </summary>
    Public ReadOnly Property Booker_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with Notspecified the flag shows in every view
                    ' mode, whether it is True or False. Only the hook can hide it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric category taken from the booker contact.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no booker the category reads as 0. The visibility getter treats that 0 as
            ' empty.
            Return If(Me.Booker_BookerLK?.ContactCategory, 0)
        End Get
    End Property


    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_ContactCategory", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property


    ''' <summary>
    ''' Category visibility, with the same hook-first decision.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A category of 0, whether stored or produced by a missing booker, hides
                        ' the field in View mode. Any other value, negative ones included, keeps
                        ' it shown.
                        If Me.Booker_ContactCategory = 0 Then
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
    ''' Title, capped at 10 characters by the attribute. Like the other booker strings it returns
    ''' Nothing when no booker is linked.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Booker_Title As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Title Value)"
            Return Me.Booker_BookerLK?.Title
        End Get
    End Property


    Public ReadOnly Property Booker_Title_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_Title", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property


    Public ReadOnly Property Booker_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" compare equal here, so an untitled booker and a missing
                        ' booker are both hidden in View mode.
                        If Me.Booker_Title = "" Then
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
    ''' First name is read straight through the booker lookup. Length is not checked against the 30
    ''' given in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Booker_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return Me.Booker_BookerLK?.FirstName
        End Get
    End Property


    Public ReadOnly Property Booker_FirstName_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_FirstName", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property


    Public ReadOnly Property Booker_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a whitespace-only name is not equal to "" and is still
                        ' shown; only a truly empty or Nothing value hides it.
                        If Me.Booker_FirstName = "" Then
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
    ''' Last name follows the same null-propagating read as the other booker strings.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Booker_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Me.Booker_BookerLK?.LastName
        End Get
    End Property


    Public ReadOnly Property Booker_LastName_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_LastName", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property


    Public ReadOnly Property Booker_LastName_Visible As Boolean
        Get
            ' The hook key matches the property name, so user code can target this field on its
            ' own.
            Select Case UserCodeCheckVisibility("Booker_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Booker_LastName = "" Then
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
    ''' First address line, read through the booker lookup.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine1 Value)"
            Return Me.Booker_BookerLK?.AddressLine1
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine1_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_AddressLine1", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Booker_AddressLine1 = "" Then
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
    ''' Second address line. It returns Nothing for a missing booker and its own stored value
    ''' otherwise.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Booker_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AddressLine2 Value)"
            Return Me.Booker_BookerLK?.AddressLine2
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine2_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_AddressLine2", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property


    Public ReadOnly Property Booker_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty second line hides only this field in View mode; it does not
                        ' affect the line above.
                        If Me.Booker_AddressLine2 = "" Then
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
    ''' Town from the booker contact, with a fixed placeholder at design time.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Booker_Town As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Town Value)"
            Return Me.Booker_BookerLK?.Town
        End Get
    End Property


    Public ReadOnly Property Booker_Town_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_Town", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property


    Public ReadOnly Property Booker_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Booker_Town = "" Then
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
    ''' County follows the same read pattern, with a 50-character limit given in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Booker_County As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(County Value)"
            Return Me.Booker_BookerLK?.County
        End Get
    End Property


    Public ReadOnly Property Booker_County_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_County", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property


    Public ReadOnly Property Booker_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Booker_County = "" Then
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
    ''' Post code from the booker contact.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Booker_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PostCode Value)"
            Return Me.Booker_BookerLK?.PostCode
        End Get
    End Property


    Public ReadOnly Property Booker_PostCode_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_PostCode", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property


    Public ReadOnly Property Booker_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or "" hides the post code in View mode, using the same
                        ' comparison as the other booker strings.
                        If Me.Booker_PostCode = "" Then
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
    ''' Email address, returned exactly as stored on the booker contact, with no trimming or
    ''' formatting.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Booker_Email As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Email Value)"
            Return Me.Booker_BookerLK?.Email
        End Get
    End Property


    Public ReadOnly Property Booker_Email_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_Email", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property


    Public ReadOnly Property Booker_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing email hides the field only in View mode; editing
                        ' modes always show it.
                        If Me.Booker_Email = "" Then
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
    ''' First mobile number from the booker contact.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Booker_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
            Return Me.Booker_BookerLK?.Mobile1
        End Get
    End Property


    Public ReadOnly Property Booker_Mobile1_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_Mobile1", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property


    Public ReadOnly Property Booker_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Booker_Mobile1 = "" Then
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
    ''' First landline number from the booker contact, read the same way as the mobile number above.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Booker_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
            Return Me.Booker_BookerLK?.LandLine1
        End Get
    End Property


    Public ReadOnly Property Booker_LandLine1_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_LandLine1", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property


    Public ReadOnly Property Booker_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Me.Booker_LandLine1 = "" Then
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
    ''' Nullable identifier from the booker contact. Unlike the Boolean and numeric fields, it keeps
    ''' Nothing instead of substituting a default.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ZendevioContactID is already Guid?, so the ?. result stays Nothing when there is
            ' no booker, and no conversion to a non-nullable type happens.
            Return Me.Booker_BookerLK?.ZendevioContactID
        End Get
    End Property


    ''' <summary>
    ''' The language key has no prefix, so it is shared with any other field that uses
    ''' ZendevioContactID. The override key is still specific to this property.
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_ZendevioContactID", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property


    ''' <summary>
    ''' Identifier visibility, using a Nothing test instead of a string or zero test.
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing is the emptiness test here, because the value is Guid? and
                        ' the missing-booker case already arrives as Nothing.
                        If Me.Booker_ZendevioContactID Is Nothing Then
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
    ''' Communication block flag from the booker contact.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing booker reads as False, the same as a booker with no block set.
            Return If(Me.Booker_BookerLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_BlockAllCommunication", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property


    ''' <summary>
    ''' This flag, like Individual, is never hidden for being False.
    ''' </summary>
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Identical Return True on both branches means ViewMode has no effect here;
                    ' only the hook can hide the flag.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label for the booker's archive field. No matching value getter sits beside it, so only the
    ''' label and visibility come from here.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Booker_Archive", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' With no value to test, visibility depends only on the hook: Hide gives False, and Show or
    ''' Notspecified give True.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the first bursary, read through its own lookup.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            ' With no first bursary linked this returns Nothing, independently of the second
            ' bursary.
            Return Me.Bursary1_BursaryLK?.BursaryDsc
        End Get
    End Property


    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Bursary1_BursaryDsc", strValue) Then Return strValue
            ' Both bursary description labels use the language key BursaryDsc with the default
            ' "Bursary". They read the same unless the override keys tell them apart.
            Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
        End Get
    End Property


    ''' <summary>
    ''' First bursary visibility, with the hook checked before the View mode test.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unlinked first bursary compares equal to "" and is hidden in View
                        ' mode.
                        If Me.Bursary1_BursaryDsc = "" Then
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
    ''' Archive label for the first bursary. It shares the Archive language key with the booker and
    ''' second-bursary archive labels.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Bursary1_Archive", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' As with the booker archive field, only the hook can hide this.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the second bursary, read through a separate lookup so the two bursaries
    ''' resolve independently.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BursaryDsc Value)"
            Return Me.Bursary2_BursaryLK?.BursaryDsc
        End Get
    End Property


    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", strValue) Then Return strValue
            ' Same language key and fallback as the first bursary's label. The override key
            ' Bursary2_BursaryDsc is what lets user code give it different text.
            Return XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
        End Get
    End Property


    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unlinked second bursary is hidden in View mode whether or not the
                        ' first bursary is linked.
                        If Me.Bursary2_BursaryDsc = "" Then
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
    ''' Archive label for the second bursary, resolved through its own override key before the
    ''' shared Archive language text.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Bursary2_Archive", strValue) Then Return strValue
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second bursary's archive field, decided by the hook alone.
    ''' </summary>
    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Bursary2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both branches return True, so with Notspecified the field shows in every
                        ' view mode.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


End Class
