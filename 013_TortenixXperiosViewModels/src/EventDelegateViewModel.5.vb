' Exposes the Booker contact's data as read-only values taken from the LKContactViewModel returned
' by Booker_ContactLK, each with display helpers: formatted text, a caption and a visibility flag.
' Each value getter returns a fixed result in design mode and a default when Booker_ContactLK is
' Nothing. Otherwise it returns the matching property of that contact. The _Formatted and _Label
' getters first pass a field key to UserGetFormattedValue or UserGetLabelDsc, and build their own
' text only when that call returns False. The _Visible getters ask UserCodeCheckVisibility about
' the same key: Hide and Show are final, and Notspecified shows the field, except that some fields
' are hidden in View mode while their value is empty. Nothing is cached, so every read is worked
' out again from the current contact and view mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Gives display text for Booker_ActiveToDate. An override from UserGetFormattedValue wins;
    ''' otherwise the date is formatted here, and the result is "" when there is neither an override
    ''' nor a date.
    ''' </summary>
    Public ReadOnly Property Booker_ActiveToDate_Formatted As String
        Get
            ' Starts as "" so that a Nothing date with no override returns an empty string rather
            ' than Nothing.
            Dim m_Result As String = ""

            ' The hook is asked first with the key "Booker_ActiveToDate". If it returns True,
            ' m_Result is returned as it stands after the call and the built-in formatting below
            ' is skipped.
            If (Me.UserGetFormattedValue("Booker_ActiveToDate", m_Result) = False) Then
                ' When the date is Nothing, no formatting is attempted and the result stays "".
                If (Me.Booker_ActiveToDate IsNot Nothing) Then
                    ' The pattern gives a two-digit day, a month abbreviation and a two-digit
                    ' year, joined by hyphens. Passing CurrentUICulture makes the month
                    ' abbreviation follow the interface culture rather than CurrentCulture. Any
                    ' time part of the value is dropped.
                    m_Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_ActiveToDate)
                End If
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the ActiveToDate field. UserGetLabelDsc may supply it; otherwise the language
    ''' lookup is called with the key "ActiveToDate" and the English text "Active To Date".
    ''' </summary>
    Public ReadOnly Property Booker_ActiveToDate_Label As String
        Get
            Dim m_Result As String = ""
            ' The hook key carries the Booker_ prefix but the language key below does not, so an
            ' override for this property and the shared language entry are looked up under
            ' different names.
            If (Me.UserGetLabelDsc("Booker_ActiveToDate", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If

            Return m_Result
        End Get
    End Property


    ''' <summary>
    ''' Decides whether the ActiveToDate field is shown, combining an answer from the hook with a
    ''' built-in rule that depends on the view mode.
    ''' </summary>
    Public ReadOnly Property Booker_ActiveToDate_Visible As Boolean
        Get
            ' The UserCodeCheckVisibility result is checked first. Hide and Show are returned
            ' directly, and only Notspecified reaches the built-in rule.
            Select Case Me.UserCodeCheckVisibility("Booker_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode hides an empty date; Edit and every other mode show the field
                    ' even when the date is Nothing.
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' Traced: View mode with a Nothing date gives False, View mode with a date
                        ' gives True, and Edit mode gives True either way.
                        If (Me.Booker_ActiveToDate Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Reached only when UserCodeCheckVisibility returns a value that none of the three
            ' cases match, and such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives the table name "tblContact" and the column "ContactCategory" for this
    ''' value; the getter below does not read it.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Booker_ContactCategory As Integer
        Get
            ' In design mode this returns 0 before Booker_ContactLK is read, so no contact has to
            ' be loaded. Because the value is 0, Booker_ContactCategory_Visible hides the field in
            ' View mode at design time.
            If (Bootstrapper.IsDesignMode = True) Then Return 0
            ' Read once into a local, so the Nothing check and the property read act on the same
            ' reference even if Booker_ContactLK returns a different object on a later call.
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            ' A missing contact gives 0, the same as a contact whose category is 0, so a caller
            ' cannot tell the two cases apart from this value alone.
            If (m_Parent Is Nothing) Then Return 0
            Return m_Parent.ContactCategory
        End Get
    End Property

    ''' <summary>
    ''' Turns the numeric category into text. The hook may override it; otherwise a fixed table of
    ''' exact values supplies a name.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Formatted As String
        Get
            Dim m_Result As String = ""

            ' As with the other formatted properties, a True result from the hook returns m_Result
            ' unchanged and skips the table.
            If (Me.UserGetFormattedValue("Booker_ContactCategory", m_Result) = False) Then
                ' Each Case matches one exact number. Every listed number is a single power of
                ' two, so a combined value such as 3 (1 + 2) matches no case and falls to Case
                ' Else, giving "". The cases are not in numeric order, but this does not matter
                ' for exact matches.
                Select Case Me.Booker_ContactCategory
                    ' For example, a contact with category 64 shows "Booker". A missing contact,
                    ' and design mode, both give 0 and so show "None".
                    Case 0 : m_Result = "None"
                    Case 1 : m_Result = "User"
                    Case 1024 : m_Result = "XperiosTeacher"
                    Case 128 : m_Result = "Prospect"
                    Case 16 : m_Result = "Centre"
                    Case 16384 : m_Result = "Repairer"
                    Case 2 : m_Result = "Debtor"
                    Case 256 : m_Result = "ParentGuardian"
                    Case 32 : m_Result = "Teacher"
                    Case 32768 : m_Result = "XperiosCustomer"
                    Case 4 : m_Result = "Crediror"
                    Case 512 : m_Result = "Pupil"
                    Case 64 : m_Result = "Booker"
                    Case 8 : m_Result = "School"
                    Case 8192 : m_Result = "XperiosUser"

                    ' Any value not listed, including combinations and negative numbers, gives an
                    ' empty string rather than the number itself.
                    Case Else : m_Result = ""
                End Select
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the category field: the hook override comes first, then the language entry keyed
    ''' "ContactCategory".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_ContactCategory", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the category field as a whole, separate from the visibility of each individual
    ''' category choice below.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' 0 hides the field in View mode. A missing contact and design mode also
                        ' produce 0, so the field is hidden in View mode in both of those cases
                        ' too.
                        If (Me.Booker_ContactCategory = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Fallback for hook results outside the three handled cases.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "None" choice within the category field. Only the hook decides here:
    ''' Notspecified shows the choice whatever the view mode or the current category.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level rule, there is no ViewMode or value check, so an
                    ' unset hook always shows this choice.
                    Return True
            End Select

            ' Reached only for hook results that match none of the cases above.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule as the "None" choice, for the key "Booker_ContactCategory_User".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_User_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_User")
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
    ''' Hook-only visibility for the "Booker_ContactCategory_XperiosTeacher" choice; Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_XperiosTeacher")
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
    ''' Hook-only visibility for the Prospect choice, keyed "Booker_ContactCategory_Prospect".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Prospect_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Prospect")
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
    ''' Hook-only visibility for the Centre choice; the view mode is not consulted.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Centre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Centre")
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
    ''' Hook-only visibility for the Repairer choice, keyed "Booker_ContactCategory_Repairer".
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Repairer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Repairer")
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
    ''' Hook-only visibility for the Debtor choice; Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Debtor")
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
    ''' Hook-only visibility for the ParentGuardian choice.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_ParentGuardian")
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
    ''' Hook-only visibility for the Teacher choice.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Teacher_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Teacher")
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
    ''' Hook-only visibility for the XperiosCustomer choice.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_XperiosCustomer")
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
    ''' Hook-only visibility under the key "Booker_ContactCategory_Creditor". This key is matched
    ''' only by the string passed to the hook, not by any value in the formatter's table.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Creditor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Creditor")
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
    ''' Hook-only visibility for the Pupil choice.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Pupil_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Pupil")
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
    ''' Hook-only visibility for the Booker choice.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_Booker")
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
    ''' Hook-only visibility for the School choice.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_School_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_School")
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
    ''' Hook-only visibility for the XperiosUser choice; an unset hook shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property Booker_ContactCategory_XperiosUser_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ContactCategory_XperiosUser")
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
    ''' The attribute gives the column "Notes" and a MaxLength of 10000. The getter does not check
    ''' the length of what it returns.
    ''' </summary>
    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Booker_Notes As String
        Get
            ' Design mode returns the literal text "(Notes Value)". The value is therefore not
            ' empty and the field shows at design time.
            If (Bootstrapper.IsDesignMode = True) Then Return "(Notes Value)"
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            ' A missing contact gives Nothing, not "". The visibility rule below treats the two
            ' alike.
            If (m_Parent Is Nothing) Then Return Nothing
            Return m_Parent.Notes
        End Get
    End Property

    Public ReadOnly Property Booker_Notes_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_Notes", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Shows the Notes field unless the hook says otherwise or, in View mode, there is no text.
    ''' </summary>
    Public ReadOnly Property Booker_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' VB's = operator treats a Nothing string as equal to "". In View mode
                        ' this hides the field both when there is no contact and when the notes
                        ' are empty. Whitespace-only notes are not equal to "" and still show.
                        If (Me.Booker_Notes = "") Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives the column "ZendevioContactID" for this nullable Guid.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Booker_ZendevioContactID As Nullable(Of Guid)
        Get
            ' Design mode returns a Guid parsed from a constant literal. It has a value, so the
            ' View-mode rule below shows the field at design time.
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            ' Returning Nothing from a Nullable(Of Guid) getter gives a Nullable with no value,
            ' which is what the visibility rule tests for.
            If (m_Parent Is Nothing) Then Return Nothing
            Return m_Parent.ZendevioContactID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the ZendevioContactID field: the hook first, then the language key
    ''' "ZendevioContactID".
    ''' </summary>
    Public ReadOnly Property Booker_ZendevioContactID_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_ZendevioContactID", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' Is Nothing on the Nullable is True only when it holds no Guid, so any
                        ' Guid that is present, whatever its value, keeps the field visible.
                        If (Me.Booker_ZendevioContactID Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives the column "BusinessType". The value is a nullable Guid, handled the
    ''' same way as ZendevioContactID.
    ''' </summary>
    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Booker_BusinessType As Nullable(Of Guid)
        Get
            ' As with ZendevioContactID, design mode returns a parsed Guid that has a value, so
            ' the field shows at design time.
            If (Bootstrapper.IsDesignMode = True) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            ' No contact gives an empty Nullable, which hides the field in View mode.
            If (m_Parent Is Nothing) Then Return Nothing
            Return m_Parent.BusinessType
        End Get
    End Property

    Public ReadOnly Property Booker_BusinessType_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_BusinessType", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of BusinessType: hook first; otherwise, in View mode, it is hidden only while the
    ''' Nullable holds no Guid.
    ''' </summary>
    Public ReadOnly Property Booker_BusinessType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        If (Me.Booker_BusinessType Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Longitude is a Single. There is no Nullable here, so "no value" and a real zero both come
    ''' back as 0.
    ''' </summary>
    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Booker_Longitude As Single
        Get
            ' Design mode returns 1, which is not zero, so the field shows in View mode at design
            ' time.
            If (Bootstrapper.IsDesignMode = True) Then Return 1
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            ' A missing contact gives 0, which cannot be told apart from a contact stored at
            ' longitude 0.
            If (m_Parent Is Nothing) Then Return 0
            Return m_Parent.Longitude
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Formatted As String
        Get
            Dim m_Result As String = ""

            If (Me.UserGetFormattedValue("Booker_Longitude", m_Result) = False) Then
                ' "{0}" with no format provider uses CurrentCulture, not the UI culture that the
                ' date fields use. For example, 1.5 appears as "1,5" under a culture whose decimal
                ' separator is a comma. A missing contact therefore shows "0" rather than "".
                m_Result = String.Format("{0}", Me.Booker_Longitude)
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_Longitude", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_Longitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' An exact comparison with 0: in View mode a real longitude of 0 is hidden
                        ' just like a missing contact, while any nonzero value such as 0.0001
                        ' shows.
                        If (Me.Booker_Longitude = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Latitude follows the same rules as Longitude: a Single, 1 in design mode, and 0 when there
    ''' is no contact.
    ''' </summary>
    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Booker_Latitude As Single
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return 1
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return 0
            Return m_Parent.Latitude
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Formatted As String
        Get
            Dim m_Result As String = ""

            If (Me.UserGetFormattedValue("Booker_Latitude", m_Result) = False) Then
                ' Formatted with CurrentCulture through "{0}", so the decimal separator depends on
                ' the culture, as it does for Longitude.
                m_Result = String.Format("{0}", Me.Booker_Latitude)
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_Latitude", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_Latitude_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' In View mode a latitude of exactly 0 hides the field, the same as a
                        ' missing contact.
                        If (Me.Booker_Latitude = 0) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag. Design mode and a missing contact both give False, the same as a contact
    ''' whose flag is not set.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Booker_BlockAllCommunication As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return False
            Return m_Parent.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_BlockAllCommunication", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the BlockAllCommunication flag, which does not depend on whether the flag is
    ''' True or False.
    ''' </summary>
    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every ViewMode branch below is empty. With Notspecified the code therefore
                    ' always reaches Return True, whatever the mode.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.ForceView
                        Case ViewModeEnum.Disabled
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives the column "Tags" with a MaxLength of 4000. The getter returns the
    ''' contact's text as it is.
    ''' </summary>
    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Booker_Tags As String
        Get
            ' Design mode returns the literal text "(Tags Value)", which is not empty, so the
            ' field shows.
            If (Bootstrapper.IsDesignMode = True) Then Return "(Tags Value)"
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return Nothing
            Return m_Parent.Tags
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_Tags", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        ' Same Nothing-equals-"" comparison as Notes: in View mode, a missing
                        ' contact or empty tags hide the field.
                        If (Me.Booker_Tags = "") Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Caption for an Archive field, keyed "Booker_Archive" for the hook and "Archive" for the
    ''' language lookup.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_Archive", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Hook-driven visibility for Booker_Archive. No value is checked, so Notspecified shows it in
    ''' every view mode.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty branches: every view mode falls through to Return True.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.ForceView
                        Case ViewModeEnum.Disabled
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable date taken from the contact, under the column "AnonymisedDate".
    ''' </summary>
    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property Booker_AnonymisedDate As Nullable(Of Date)
        Get
            ' Design mode returns a date parsed from a literal with CDate, so the value is present
            ' and the field shows at design time.
            If (Bootstrapper.IsDesignMode = True) Then Return CDate("01-Jan-2000")
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            ' No contact gives an empty Nullable(Of Date), which makes the formatted text "" and
            ' hides the field in View mode.
            If (m_Parent Is Nothing) Then Return Nothing
            Return m_Parent.AnonymisedDate
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Formatted As String
        Get
            Dim m_Result As String = ""

            ' Same override-then-format order as ActiveToDate. An empty date without an override
            ' leaves "".
            If (Me.UserGetFormattedValue("Booker_AnonymisedDate", m_Result) = False) Then
                If (Me.Booker_AnonymisedDate IsNot Nothing) Then
                    ' Same dd-MMM-yy pattern and UI culture as Booker_ActiveToDate_Formatted, so
                    ' the two dates display alike.
                    m_Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Booker_AnonymisedDate)
                End If
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_AnonymisedDate_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_AnonymisedDate", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' In View mode this is hidden while no anonymised date is present; in other modes it is shown
    ''' unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Booker_AnonymisedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = ViewModeEnum.View) Then
                        If (Me.Booker_AnonymisedDate Is Nothing) Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the tblContact fields, the attribute passes an empty table name and only the column
    ''' "UserArchive".
    ''' </summary>
    <VSEditor("", "UserArchive")>
    Public ReadOnly Property Booker_UserArchive As Boolean
        Get
            ' Design mode and a missing contact both return False, which matches a contact whose
            ' flag is not set.
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return False
            Return m_Parent.UserArchive
        End Get
    End Property

    Public ReadOnly Property Booker_UserArchive_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_UserArchive", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If

            Return m_Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of UserArchive: the hook decides, and Notspecified shows it whatever the value.
    ''' </summary>
    Public ReadOnly Property Booker_UserArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty branches: the view mode has no effect, and Notspecified ends at Return
                    ' True.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.ForceView
                        Case ViewModeEnum.Disabled
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as UserArchive, with an empty table name and the column "DebtorArchive".
    ''' </summary>
    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property Booker_DebtorArchive As Boolean
        Get
            ' False in design mode and when there is no contact.
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return False
            Return m_Parent.DebtorArchive
        End Get
    End Property

    Public ReadOnly Property Booker_DebtorArchive_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_DebtorArchive", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_DebtorArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_DebtorArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Every branch is empty, so this returns True for every view mode when the
                    ' hook is Notspecified.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.ForceView
                        Case ViewModeEnum.Disabled
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern again for SchoolArchive: empty table name, False in design mode or when there
    ''' is no contact.
    ''' </summary>
    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property Booker_SchoolArchive As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return False
            Return m_Parent.SchoolArchive
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArchive_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_SchoolArchive", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_SchoolArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_SchoolArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty mode branches: the view mode has no effect and the flag shows.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.ForceView
                        Case ViewModeEnum.Disabled
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' CentreArchive follows the same rules as the other archive flags.
    ''' </summary>
    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property Booker_CentreArchive As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return False
            Return m_Parent.CentreArchive
        End Get
    End Property

    Public ReadOnly Property Booker_CentreArchive_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_CentreArchive", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If

            Return m_Result
        End Get
    End Property

    Public ReadOnly Property Booker_CentreArchive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Booker_CentreArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty branches, so Notspecified always gives True.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.ForceView
                        Case ViewModeEnum.Disabled
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' TeacherArchive: an empty table name in the attribute, and False in design mode or when there
    ''' is no contact.
    ''' </summary>
    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property Booker_TeacherArchive As Boolean
        Get
            If (Bootstrapper.IsDesignMode = True) Then Return False
            Dim m_Parent As LKContactViewModel = Booker_ContactLK
            If (m_Parent Is Nothing) Then Return False
            Return m_Parent.TeacherArchive
        End Get
    End Property

    ''' <summary>
    ''' Caption for TeacherArchive: the hook key "Booker_TeacherArchive" first, then the language
    ''' key "TeacherArchive".
    ''' </summary>
    Public ReadOnly Property Booker_TeacherArchive_Label As String
        Get
            Dim m_Result As String = ""
            If (Me.UserGetLabelDsc("Booker_TeacherArchive", m_Result) = False) Then
                m_Result = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If

            Return m_Result
        End Get
    End Property

End Class
