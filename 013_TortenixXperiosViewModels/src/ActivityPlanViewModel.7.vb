' Exposes read-only fields of the contact reached through VenueID_ContactLK as members of
' ActivityPlanViewModel, each as a value getter with _Label, _Visible and sometimes _Formatted
' companions. Value getters return a fixed literal in design mode. Otherwise they read the
' matching member of VenueID_ContactLK, and give Nothing, Date.MinValue or 0 when no contact is
' loaded. Label and formatted getters let a user hook answer first and fall back to built-in text.
' Visible getters ask UserCodeCheckVisibility and, on Notspecified with ViewMode 0, hide a field
' whose value getter returns an empty value, so each read of a _Visible property also reads the
' contact again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client

Partial Public Class ActivityPlanViewModel

    ''' <summary>
    ''' Decides whether the second land line is shown. An explicit Hide or Show from the user hook
    ''' always wins. Only a Notspecified answer lets the data decide, and only when ViewMode is 0.
    ''' </summary>
    Public ReadOnly Property VenueID_LandLine2_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key passed to the hook is the property name without the _Visible suffix, and
            ' every _Visible getter in this file follows that naming.
            Select Case UserCodeCheckVisibility("VenueID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' With no user rule, any ViewMode other than 0 shows the field even when it is
                ' empty. A ViewMode of 0 shows it only when it holds text.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB string equality treats Nothing as equal to "", so a missing contact,
                        ' which makes VenueID_LandLine2 return Nothing, hides the field here just
                        ' like an empty string does.
                        If VenueID_LandLine2 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any enum value other than Hide, Show or Notspecified hides the field instead of
                ' showing it.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Value getter for Mobile1. The VSEditor attribute names table tblContact, column Mobile1 and
    ''' MaxLength 20. The getter never checks or trims the length itself, and the property has no
    ''' setter, so it cannot change the contact through this class.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property VenueID_Mobile1 As String
        Get
            Dim result As String
            ' In design mode VenueID_ContactLK is never read, and a fixed literal comes back
            ' instead.
            If Bootstrapper.IsDesignMode Then
                result = "(Mobile1 Value)"
            Else
                ' The contact is fetched again on every read and nothing is cached here, so a
                ' change to VenueID_ContactLK shows up on the next read.
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    ' With no contact the result is Nothing, not "", although the _Visible getter
                    ' treats the two alike.
                    result = Nothing
                Else
                    result = contact.Mobile1
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label comes from a user override when UserGetLabelDsc reports success. Otherwise it
    ''' comes from the language table, with "Mobile 1" as the default text under the key "Mobile1".
    ''' </summary>
    Public ReadOnly Property VenueID_Mobile1_Label As String
        Get
            Dim result As String = ""
            ' result starts as "" and is handed to the hook. When the hook returns True, whatever
            ' result holds afterwards is returned unchanged, even if it is still "".
            If Not UserGetLabelDsc("VenueID_Mobile1", result) Then
                ' The language key drops the VenueID_ prefix, while the override key above keeps
                ' it. The two lookups therefore use different names for the same field.
                result = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same decision as the other _Visible getters, driven by VenueID_Mobile1.
    ''' </summary>
    Public ReadOnly Property VenueID_Mobile1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' In design mode VenueID_Mobile1 returns "(Mobile1 Value)", which is not
                        ' "", so with Notspecified and ViewMode 0 the field is shown in the
                        ' designer.
                        If VenueID_Mobile1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Reads Mobile2 from the same contact as Mobile1. The attribute also gives MaxLength 20, and
    ''' the null-contact and design-mode rules are the same.
    ''' </summary>
    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property VenueID_Mobile2 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Mobile2 Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.Mobile2
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_Mobile2". The fallback uses language key "Mobile2" with default text
    ''' "Mobile 2".
    ''' </summary>
    Public ReadOnly Property VenueID_Mobile2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_Mobile2", result) Then
                result = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Mobile2. The same three-way enum handling applies, with the empty check on
    ''' VenueID_Mobile2.
    ''' </summary>
    Public ReadOnly Property VenueID_Mobile2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' For example, a contact whose Mobile2 is "" or Nothing, with ViewMode 0
                        ' and no user rule, gives False.
                        If VenueID_Mobile2 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First address line. MaxLength in the attribute is 50, larger than the 20 used for the phone
    ''' fields.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property VenueID_AddressLine1 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AddressLine1 Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.AddressLine1
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_AddressLine1", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first address line. It follows the same pattern and reads
    ''' VenueID_AddressLine1 only in the Notspecified branch with ViewMode 0.
    ''' </summary>
    Public ReadOnly Property VenueID_AddressLine1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Only an exactly empty or missing value hides the field. A line holding a
                        ' single space compares unequal to "" and is shown.
                        If VenueID_AddressLine1 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Second address line, MaxLength 50, read from the same contact instance as AddressLine1.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property VenueID_AddressLine2 As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(AddressLine2 Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.AddressLine2
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property VenueID_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_AddressLine2", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of AddressLine2. It does not depend on AddressLine1, so the second line can be
    ''' shown while the first is hidden.
    ''' </summary>
    Public ReadOnly Property VenueID_AddressLine2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If VenueID_AddressLine2 = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Town from the contact, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property VenueID_Town As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Town Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.Town
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Here the language key and the default text are both "Town".
    ''' </summary>
    Public ReadOnly Property VenueID_Town_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_Town", result) Then
                result = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the town field. Hide and Show skip the value read entirely, so
    ''' VenueID_ContactLK is touched only on the Notspecified path with ViewMode 0.
    ''' </summary>
    Public ReadOnly Property VenueID_Town_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If VenueID_Town = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' County from the contact, MaxLength 50.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property VenueID_County As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(County Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.County
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_County". Otherwise language key "County" is used, with the same
    ''' default text.
    ''' </summary>
    Public ReadOnly Property VenueID_County_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_County", result) Then
                result = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the county field, with the empty check on VenueID_County.
    ''' </summary>
    Public ReadOnly Property VenueID_County_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If VenueID_County = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Post code from the contact. MaxLength is 10, the shortest of the text fields apart from the
    ''' country code.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property VenueID_PostCode As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(PostCode Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.PostCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The fallback default text "Post Code" adds a space that the key "PostCode" lacks.
    ''' </summary>
    Public ReadOnly Property VenueID_PostCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_PostCode", result) Then
                result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the post code, hidden only under ViewMode 0 when no code is present.
    ''' </summary>
    Public ReadOnly Property VenueID_PostCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If VenueID_PostCode = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Country code from the contact, with MaxLength 3 in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property VenueID_CountryCode As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(CountryCode Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.CountryCode
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_CountryCode". Otherwise language key "CountryCode" is used, with
    ''' default "Country Code".
    ''' </summary>
    Public ReadOnly Property VenueID_CountryCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_CountryCode", result) Then
                result = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the country code, with the empty check on VenueID_CountryCode.
    ''' </summary>
    Public ReadOnly Property VenueID_CountryCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If VenueID_CountryCode = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Creation date of the contact. Date is a value type and cannot be Nothing, so Date.MinValue
    ''' marks the case where no contact is loaded.
    ''' </summary>
    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property VenueID_CreatedDate As Date
        Get
            Dim result As Date
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the literal using the current culture's date rules.
                result = CDate("01-Jan-2000")
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    ' Date.MinValue is the value that VenueID_CreatedDate_Visible tests for to
                    ' hide the field.
                    result = Date.MinValue
                Else
                    result = contact.CreatedDate
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Text form of the creation date. A user formatting hook may supply it; otherwise it is built
    ''' from the date.
    ''' </summary>
    Public ReadOnly Property VenueID_CreatedDate_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, its output is used as is and the default
            ' pattern below is skipped.
            If Not UserGetFormattedValue("VenueID_CreatedDate", result) Then
                ' The pattern uses the UI culture of the current thread for month names. With no
                ' contact the date is MinValue, which formats as "01-Jan-01" in an English culture
                ' instead of an empty string.
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_CreatedDate)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_CreatedDate". Otherwise language key "CreatedDate" is used, with
    ''' default "Created Date".
    ''' </summary>
    Public ReadOnly Property VenueID_CreatedDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_CreatedDate", result) Then
                result = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the creation date. Emptiness is tested as equality with Date.MinValue, not as
    ''' an empty string.
    ''' </summary>
    Public ReadOnly Property VenueID_CreatedDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Only the exact minimum date hides the field. In design mode the getter
                        ' gives 1 January 2000, so the field is shown.
                        If VenueID_CreatedDate = Date.MinValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable date. Unlike CreatedDate, a missing contact gives Nothing, and the contact's own
    ''' null passes straight through.
    ''' </summary>
    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property VenueID_ActiveToDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    ' contact.ActiveToDate is assigned directly, so a contact with no end date
                    ' also leaves result without a value.
                    result = contact.ActiveToDate
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Text form of the nullable end date. It stays "" when there is no date and no user formatting
    ''' hook answers.
    ''' </summary>
    Public ReadOnly Property VenueID_ActiveToDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("VenueID_ActiveToDate", result) Then
                ' Only a date with a value is formatted. Without this guard, formatting a null
                ' would yield an empty string anyway, but the check keeps that outcome explicit.
                If VenueID_ActiveToDate.HasValue Then
                    ' A boxed Nullable with a value formats as its underlying Date, so
                    ' "{0:dd-MMM-yy}" applies the same way it does for CreatedDate.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", VenueID_ActiveToDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_ActiveToDate". Otherwise language key "ActiveToDate" is used, with
    ''' default "Active To Date".
    ''' </summary>
    Public ReadOnly Property VenueID_ActiveToDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_ActiveToDate", result) Then
                result = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the end date. Emptiness here means HasValue is False, not a minimum date.
    ''' </summary>
    Public ReadOnly Property VenueID_ActiveToDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' For example, with ViewMode 0 and no user rule, a contact without an end
                        ' date gives False, as does a missing contact.
                        If Not VenueID_ActiveToDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer category of the contact. Both design mode and a missing contact give 0, so those two
    ''' cases cannot be told apart from the value alone.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property VenueID_ContactCategory As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 0
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = 0
                Else
                    result = contact.ContactCategory
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Maps the category number to a name, unless a user formatting hook supplies the text first.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("VenueID_ContactCategory", result) Then
                ' Each case matches one exact power of two, from 1 up to 32768, besides 0. A sum
                ' such as 3 (1 + 2), or 2048 and 4096, which are not listed, reaches Case Else.
                Select Case VenueID_ContactCategory
                    Case 0
                        result = "None"
                    Case 1
                        result = "User"
                    Case 2
                        result = "Debtor"
                    Case 4
                        result = "Crediror"
                    ' 8 maps to "School". Every listed number maps to a fixed English string and
                    ' is not passed through XperiosLanguage.
                    Case 8
                        result = "School"
                    Case 16
                        result = "Centre"
                    Case 32
                        result = "Teacher"
                    Case 64
                        result = "Booker"
                    Case 128
                        result = "Prospect"
                    Case 256
                        result = "ParentGuardian"
                    Case 512
                        result = "Pupil"
                    Case 1024
                        result = "XperiosTeacher"
                    Case 8192
                        result = "XperiosUser"
                    Case 16384
                        result = "Repairer"
                    Case 32768
                        result = "XperiosCustomer"
                    ' Unlisted numbers give "", so the formatted text can be empty while
                    ' VenueID_ContactCategory is non-zero.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_ContactCategory". Otherwise language key "ContactCategory" is used,
    ''' with default "Contact Category".
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_ContactCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the category field. Emptiness is a value of 0.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Because design mode also returns 0, with Notspecified and ViewMode 0 the
                        ' category is hidden in the designer, unlike the text fields.
                        If VenueID_ContactCategory = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "None" category choice. Unlike the field getters, the value and ViewMode
    ''' are never read, so Notspecified always shows the choice.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_None_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified gives True without any ViewMode check, so only an explicit Hide
                    ' removes this choice.
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "User" choice, controlled only by the hook key
    ''' "VenueID_ContactCategory_User".
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_User_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_User")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "XperiosTeacher" choice. It reads no contact data, so it is cheap to call.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_XperiosTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Prospect" choice. Hide gives False, while Show and Notspecified give
    ''' True.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Prospect_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Prospect")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Centre" choice, decided only through UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Centre_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Centre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Repairer" choice. An enum value outside the three named cases gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Repairer_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Repairer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Debtor" choice, under the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Debtor_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "ParentGuardian" choice. The hook key is built from the field name plus
    ''' the choice name.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_ParentGuardian")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Teacher" choice, independent of the "XperiosTeacher" choice above.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Teacher_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Teacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "XperiosCustomer" choice, under the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_XperiosCustomer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the choice keyed "VenueID_ContactCategory_Creditor". It is shown unless the
    ''' hook returns Hide or an unnamed value.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Creditor_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Creditor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Pupil" choice, decided only through UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Pupil_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Pupil")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Booker" choice, under the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_Booker_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "School" choice, under the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_School_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_School")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "XperiosUser" choice. Like every choice getter here, it never looks at
    ''' ViewMode or the current category.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ContactCategory_XperiosUser")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes from the contact. MaxLength in the attribute is 10000, far above the other
    ''' text fields.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property VenueID_Notes As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(Notes Value)"
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.Notes
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Here the language key and the default text are both "Notes".
    ''' </summary>
    Public ReadOnly Property VenueID_Notes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_Notes", result) Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the notes, using the same string-empty test as the other text fields.
    ''' </summary>
    Public ReadOnly Property VenueID_Notes_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Notes of "" or Nothing hide the field under ViewMode 0. Whitespace-only
                        ' notes still show it.
                        If VenueID_Notes = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID from the contact's ZendevioContactID. A missing contact gives Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property VenueID_ZendevioContactID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' In design mode a fixed GUID is parsed from a literal, so design mode always
                ' gives a value and never Nothing.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    ' The contact's nullable GUID passes through unchanged, including when it is
                    ' Nothing.
                    result = contact.ZendevioContactID
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_ZendevioContactID". Otherwise language key "ZendevioContactID" is
    ''' used, with default "Zendevio Contact ID".
    ''' </summary>
    Public ReadOnly Property VenueID_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_ZendevioContactID", result) Then
                result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ZendevioContactID. Emptiness is a missing value, tested with HasValue.
    ''' </summary>
    Public ReadOnly Property VenueID_ZendevioContactID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("VenueID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' With ViewMode 0 and no user rule, a contact without this ID, or no
                        ' contact at all, hides the field. Any GUID value shows it, since the test
                        ' is HasValue and not the GUID's contents.
                        If Not VenueID_ZendevioContactID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID for the contact's business type. It follows the same design-mode and
    ''' null-contact rules as ZendevioContactID.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property VenueID_BusinessType As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim contact As LKContactViewModel = VenueID_ContactLK
                If contact Is Nothing Then
                    result = Nothing
                Else
                    result = contact.BusinessType
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Override key "VenueID_BusinessType". Otherwise language key "BusinessType" is used, with
    ''' default "Business Type".
    ''' </summary>
    Public ReadOnly Property VenueID_BusinessType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("VenueID_BusinessType", result) Then
                result = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return result
        End Get
    End Property

End Class
