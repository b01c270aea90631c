' Exposes the recipient contact's address, dates, category, notes, identifiers and coordinates as
' read-only view-model properties, each read from the Recipient_ContactLK lookup through a
' null-conditional access, so a missing lookup gives Nothing for string and nullable values
' instead of throwing. Most fields come as a family: the raw value, a _Label, a _Visible flag and
' sometimes a _Formatted string. Labels, visibility and formatting each ask a user-code hook first
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back to built-in
' rules only when the hook does not decide. In design mode every value getter here returns a fixed
' placeholder instead of touching the lookup. No property keeps state of its own, so every read
' recomputes from the lookup, ViewMode and the hooks.
Imports System.Threading
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ContactActivityItemViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Visibility of the second mobile number follows a three-way rule: Hide and Show from the hook
    ''' win outright, and Notspecified defers to ViewMode. Case Else hides the field, so any other
    ''' value the hook returns behaves like Hide.
    ''' </summary>
    Public ReadOnly Property Recipient_Mobile2_Visible As Boolean
        Get

            ' The hook is keyed by a string literal that matches the property name. Renaming the
            ' property leaves this key unchanged.
            Select Case UserCodeCheckVisibility("Recipient_Mobile2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden to keep the read-only layout compact.
                    ' In every other mode it stays visible even when empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' In VB, a String that is Nothing compares equal to "". A null
                        ' Recipient_Mobile2 and an empty one are both hidden here.
                        Return If(Me.Recipient_Mobile2 = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' The attribute names the source table, the column and a maximum length of 50 characters. The
    ''' property itself only reads and never writes.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Recipient_AddressLine1 As String
        Get
            ' The designer gets readable sample text, so layouts show something without a loaded
            ' contact.
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' If Recipient_ContactLK is Nothing, the ?. operator returns Nothing rather than
                ' raising a null reference error.
                Return Me.Recipient_ContactLK?.AddressLine1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label lookup order: a user-supplied description wins. Otherwise the language string keyed
    ''' "AddressLine1" is used, passed together with its English wording.
    ''' </summary>
    Public ReadOnly Property Recipient_AddressLine1_Label As String
        Get
            Dim result As String = ""
            ' result is initialised to "" and passed into the hook. When the hook returns True,
            ' whatever result holds afterwards is returned as is, even if it is still "".
            If Not Me.UserGetLabelDsc("Recipient_AddressLine1", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first address line, using the same Hide/Show/Notspecified order as the
    ''' other field flags.
    ''' </summary>
    Public ReadOnly Property Recipient_AddressLine1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_AddressLine1")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' A missing lookup makes Recipient_AddressLine1 Nothing, which equals ""
                        ' in VB. The line is therefore hidden in View mode in that case too.
                        Return If(Me.Recipient_AddressLine1 = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Second address line, also limited to 50 characters by the attribute.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Recipient_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' Returns Nothing when the lookup is absent. Callers must accept a null string.
                Return Me.Recipient_ContactLK?.AddressLine2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the "AddressLine2" language key when the user hook supplies no description.
    ''' </summary>
    Public ReadOnly Property Recipient_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_AddressLine2", result) Then
                result = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode the second address line shows only when it has text. It is always shown in
    ''' other modes unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Recipient_AddressLine2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_AddressLine2")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Null and empty strings are treated alike by VB string equality, so both
                        ' hide the line.
                        Return If(Me.Recipient_AddressLine2 = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Town value, 50-character limit per the attribute. The design-mode placeholder keeps the
    ''' field non-empty in the designer, so its Visible flag is true there.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Recipient_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return Me.Recipient_ContactLK?.Town
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both the key and the English wording are "Town" here.
    ''' </summary>
    Public ReadOnly Property Recipient_Town_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_Town", result) Then
                result = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Town follows the shared visibility rule. An explicit Show from the hook displays it even
    ''' when it is empty in View mode.
    ''' </summary>
    Public ReadOnly Property Recipient_Town_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_Town")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return If(Me.Recipient_Town = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' County value read from the lookup. The attribute caps it at 50 characters.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Recipient_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return Me.Recipient_ContactLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property Recipient_County_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_County", result) Then
                result = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the other address parts. Only the Notspecified branch looks at the
    ''' value itself.
    ''' </summary>
    Public ReadOnly Property Recipient_County_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_County")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return If(Me.Recipient_County = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Post code is much shorter than the address lines: the attribute sets MaxLength 10.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Recipient_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return Me.Recipient_ContactLK?.PostCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Key "PostCode", English wording "Post Code".
    ''' </summary>
    Public ReadOnly Property Recipient_PostCode_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_PostCode", result) Then
                result = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode a blank or missing post code is hidden; in other modes it is shown.
    ''' </summary>
    Public ReadOnly Property Recipient_PostCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_PostCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return If(Me.Recipient_PostCode = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Country code column, MaxLength 3 per the attribute.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property Recipient_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                Return Me.Recipient_ContactLK?.CountryCode
            End If
        End Get
    End Property

    Public ReadOnly Property Recipient_CountryCode_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_CountryCode", result) Then
                result = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The emptiness check uses the same VB string equality, so a three-space code still counts as
    ''' non-empty and is shown.
    ''' </summary>
    Public ReadOnly Property Recipient_CountryCode_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_CountryCode")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return If(Me.Recipient_CountryCode = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' CreatedDate is a non-nullable DateTime, unlike ActiveToDate. Its emptiness test therefore
    ''' compares against the type's default value instead of HasValue.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property Recipient_CreatedDate As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder date text, implicitly converted to the DateTime return type.
                Return "01-Jan-2000"
            Else
                Return Me.Recipient_ContactLK?.CreatedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the creation date. A user hook may supply its own text; otherwise the
    ''' fixed pattern below is used.
    ''' </summary>
    Public ReadOnly Property Recipient_CreatedDate_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Recipient_CreatedDate", result) Then
                ' The dd-MMM-yy pattern gives a two-digit day, an abbreviated month name and a
                ' two-digit year. The month abbreviation comes from CurrentUICulture, so it
                ' follows the UI language rather than the regional format culture.
                result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Recipient_CreatedDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_CreatedDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_CreatedDate", result) Then
                result = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Creation-date visibility. Because the value is never null, emptiness means the default
    ''' DateTime.
    ''' </summary>
    Public ReadOnly Property Recipient_CreatedDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_CreatedDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Nothing for a DateTime is DateTime.MinValue. A contact whose CreatedDate
                        ' holds that default is hidden in View mode, and any real date is shown.
                        Return If(Me.Recipient_CreatedDate = Nothing, False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Nullable end date. The lookup value passes through, so Nothing means no end date is set.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property Recipient_ActiveToDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text converted to the nullable DateTime return type for design mode.
                Return "01-Jan-2000"
            Else
                Return Me.Recipient_ContactLK?.ActiveToDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted end date. It stays "" when the hook declines and no date is present.
    ''' </summary>
    Public ReadOnly Property Recipient_ActiveToDate_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Recipient_ActiveToDate", result) Then
                ' The HasValue guard leaves result as "" for a missing date instead of formatting
                ' an empty value.
                If Me.Recipient_ActiveToDate.HasValue Then
                    ' Boxing a nullable that has a value yields the underlying DateTime, so the
                    ' dd-MMM-yy pattern applies exactly as for CreatedDate.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Recipient_ActiveToDate)

                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ActiveToDate_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_ActiveToDate", result) Then
                result = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' End-date visibility uses HasValue rather than a string or default comparison.
    ''' </summary>
    Public ReadOnly Property Recipient_ActiveToDate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ActiveToDate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' In View mode the end date shows only when one is set. A missing lookup
                        ' also gives no value and hides it.
                        Return If(Me.Recipient_ActiveToDate.HasValue, True, False)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Category is exposed as a plain Integer. The formatter below turns it into a name.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Recipient_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode uses 0, which the formatter maps to "None".
                Return 0
            Else
                Return Me.Recipient_ContactLK?.ContactCategory
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the category number into a name unless the user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Recipient_ContactCategory", result) Then
                ' Each case matches one exact value. Every listed non-zero value is a single power
                ' of two, from 1 up to 32768.
                Select Case Me.Recipient_ContactCategory

                    ' 0 is the only non-power-of-two value with a name.
                    Case 0
                        result = "None"

                    Case 1
                        result = "User"

                    Case 1024
                        result = "XperiosTeacher"

                    Case 128
                        result = "Prospect"

                    Case 16
                        result = "Centre"

                    Case 16384
                        result = "Repairer"

                    Case 2
                        result = "Debtor"

                    Case 256
                        result = "ParentGuardian"

                    Case 32
                        result = "Teacher"

                    Case 32768
                        result = "XperiosCustomer"

                    Case 4
                        result = "Creditor"

                    Case 512
                        result = "Pupil"

                    Case 64
                        result = "Booker"

                    Case 8
                        result = "School"

                    Case 8192
                        result = "XperiosUser"

                    ' Any value not listed gets "". That includes 2048 and 4096, and sums such as
                    ' 3 (1 + 2), which match no single case.
                    Case Else
                        result = ""

                End Select
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_ContactCategory", result) Then
                result = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the category field itself, separate from the per-option flags below.
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' In View mode the category is hidden when it equals
                        ' ContactModel.ContactCategoryEnum.None. Any other value, including
                        ' unnamed ones the formatter turns into "", keeps it visible.
                        Return If(Me.Recipient_ContactCategory = ContactModel.ContactCategoryEnum.None, False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Per-option visibility for the "None" choice. Unlike the field flags, Notspecified returns
    ''' True in every ViewMode, with no emptiness check.
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_None_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_None")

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

    ''' <summary>
    ''' Visibility of the "User" option (value 1 in the formatter), using the same unconditional
    ''' Notspecified rule.
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_User_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_User")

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

    ''' <summary>
    ''' Visibility of the XperiosTeacher option (1024 in the formatter).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_XperiosTeacher_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_XperiosTeacher")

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

    ''' <summary>
    ''' Visibility of the Prospect option (128). Only an explicit Hide, or an unrecognised hook
    ''' result, turns it off.
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Prospect_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Prospect")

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

    ''' <summary>
    ''' Visibility of the Centre option (16).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Centre_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Centre")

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

    ''' <summary>
    ''' Visibility of the Repairer option (16384).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Repairer_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Repairer")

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

    ''' <summary>
    ''' Visibility of the Debtor option (2).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Debtor_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Debtor")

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

    ''' <summary>
    ''' Visibility of the ParentGuardian option (256).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_ParentGuardian_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_ParentGuardian")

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

    ''' <summary>
    ''' Visibility of the Teacher option (32).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Teacher_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Teacher")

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

    ''' <summary>
    ''' Visibility of the XperiosCustomer option (32768), the highest value the formatter names.
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_XperiosCustomer_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_XperiosCustomer")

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

    ''' <summary>
    ''' Visibility of the Creditor option (4).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Creditor_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Creditor")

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

    ''' <summary>
    ''' Visibility of the Pupil option (512).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Pupil_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Pupil")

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

    ''' <summary>
    ''' Visibility of the Booker option (64).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_Booker_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_Booker")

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

    ''' <summary>
    ''' Visibility of the School option (8).
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_School_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_School")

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

    ''' <summary>
    ''' Visibility of the XperiosUser option (8192). It is the last of the per-option flags and
    ''' follows the same rule as the rest.
    ''' </summary>
    Public ReadOnly Property Recipient_ContactCategory_XperiosUser_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ContactCategory_XperiosUser")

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

    ''' <summary>
    ''' Free-text notes, with the largest cap in this class: MaxLength 10000.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property Recipient_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                Return Me.Recipient_ContactLK?.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property Recipient_Notes_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_Notes", result) Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Notes visibility: in View mode, hidden when null or empty and shown otherwise. It is shown
    ''' in every other mode.
    ''' </summary>
    Public ReadOnly Property Recipient_Notes_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_Notes")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return If(Me.Recipient_Notes = "", False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Nullable Guid. A missing lookup or an unset column both give Nothing.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Recipient_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is a Guid parsed from fixed text, so HasValue is true and
                ' the field counts as present in the designer.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Recipient_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property Recipient_ZendevioContactID_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_ZendevioContactID", result) Then
                result = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Guid visibility relies on HasValue, because a Guid has no empty-string form to compare
    ''' against.
    ''' </summary>
    Public ReadOnly Property Recipient_ZendevioContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_ZendevioContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Hidden in View mode when no identifier is set, whether the column is
                        ' null or the lookup itself is absent.
                        Return If(Me.Recipient_ZendevioContactID.HasValue, True, False)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' BusinessType is held as a nullable Guid rather than as text or a number.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property Recipient_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same fixed design-time Guid as the identifier above, so BusinessType also
                ' reports a value in the designer.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.Recipient_ContactLK?.BusinessType
            End If
        End Get
    End Property

    Public ReadOnly Property Recipient_BusinessType_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_BusinessType", result) Then
                result = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Business type visibility uses the HasValue form of the rule, like the other nullable fields.
    ''' </summary>
    Public ReadOnly Property Recipient_BusinessType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_BusinessType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return If(Me.Recipient_BusinessType.HasValue, True, False)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Longitude is a non-nullable Single, so no null state reaches callers through this property.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property Recipient_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design value 1 is non-zero, which keeps Recipient_Longitude_Visible true in
                ' the designer.
                Return 1
            Else
                Return Me.Recipient_ContactLK?.Longitude
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted longitude for display. A user hook can replace the default text.
    ''' </summary>
    Public ReadOnly Property Recipient_Longitude_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Recipient_Longitude", result) Then
                ' String.Format without a provider uses the thread's CurrentCulture, not the UI
                ' culture used for dates. For example, 1.5 becomes "1,5" under a culture whose
                ' decimal separator is a comma.
                result = String.Format("{0}", Me.Recipient_Longitude)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Recipient_Longitude_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Recipient_Longitude", result) Then
                result = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Longitude visibility treats zero as empty.
    ''' </summary>
    Public ReadOnly Property Recipient_Longitude_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Recipient_Longitude")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        ' Nothing for a Single is 0, so in View mode a longitude of exactly 0 is
                        ' hidden, while -0.25 or 51.5 is shown.
                        Return If(Me.Recipient_Longitude = Nothing, False, True)
                    Else
                        Return True
                    End If

                Case Else
                    Return False

            End Select

        End Get

    End Property

    ''' <summary>
    ''' Latitude mirrors Longitude: a non-nullable Single taken from the lookup.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property Recipient_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The non-zero placeholder gives designers a visible sample number.
                Return 1
            Else
                Return Me.Recipient_ContactLK?.Latitude
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted latitude. The user hook is tried first, then the default text.
    ''' </summary>
    Public ReadOnly Property Recipient_Latitude_Formatted As String
        Get
            Dim result As String = ""
            If Not Me.UserGetFormattedValue("Recipient_Latitude", result) Then
                ' Uses the current culture's number format, as Longitude does. A value of 0 still
                ' formats as "0" rather than "".
                result = String.Format("{0}", Me.Recipient_Latitude)
            End If
            Return result
        End Get
    End Property

End Class
