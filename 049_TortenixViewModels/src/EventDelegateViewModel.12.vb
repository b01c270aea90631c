' Exposes a debtor's read-only fields to the view, mostly as a trio of value, label and visibility
' properties, with an extra formatted-text property for each date. Every value is read from the
' Debtor_DebtorLK lookup object. Design mode returns a fixed placeholder instead, and a missing
' lookup returns Nothing, False or 0. Labels and formatted dates first ask user code through
' UserGetLabelDsc or UserGetFormattedValue, and fall back to GetTextString or a fixed date
' pattern. Visibility asks UserCodeCheckVisibility; when that returns NotSet, View mode hides most
' empty values, so each visibility getter calls its own value getter. Nothing is cached, so every
' read recomputes from the lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region " Database Fields"
#Region " Debtor Record Selector "
    ''' <summary>
    ''' Label getter: user code gets the first say. When UserGetLabelDsc returns True, whatever text
    ''' is left in l is returned. Otherwise GetTextString is asked for key "DDAmount", with
    ''' "DDAmount" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            ' Starting from an empty string means that a label hook which reports success without
            ' supplying text produces an empty label rather than the default.
            Dim l As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", l) = False Then
                l = GetTextString("DDAmount","DDAmount")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility getter: an explicit Hidden or Visible answer from user code wins in every view
    ''' mode. Only NotSet falls through to the data-driven rule below.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    ' The data check applies only in View mode. In any other mode, NotSet simply
                    ' returns True, even for an empty value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An amount of exactly 0 hides the field on a View-mode screen; any
                        ' non-zero amount, negative included, keeps it visible.
                        If Debtor_DDAmount = 0 Then Return False
                    End If

                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three cases
            ' handled above, and such a value hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' VSEditor records the table, the column and a 50-character MaxLength as metadata. The getter
    ''' itself neither checks nor trims the length.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public Overloads ReadOnly Property Debtor_DDRef As String
        Get
            ' Design mode returns a fixed placeholder string, so a design surface shows text
            ' without a loaded debtor. This test runs before Debtor_DebtorLK is touched.
            If Bootstrapper.isDesignMode Then
                Return "(DDRef Value)"
            Else
                ' With no debtor lookup, the reference comes back as Nothing instead of raising an
                ' exception; the visibility check then treats it as empty.
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.DDRef
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same label pattern: the user hook first, then GetTextString with key "DDRef" and default
    ''' "DDRef".
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("Debtor_DDRef", l) = False Then
                l = GetTextString("DDRef","DDRef")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            ' Every field's visibility follows the same three-way switch; only the emptiness test
            ' under NotSet differs per field type.
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". A missing debtor
                        ' (which makes the getter return Nothing) and a blank reference therefore
                        ' both hide the field in View mode.
                        If Me.Debtor_DDRef = "" Then Return False
                    End If

                    Return True
            End Select
            ' Fallback for an unrecognised visibility result, as with the other fields.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable Date, so "no value" can be told apart from any real date.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public Overloads ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode gets a fixed sample date through CDate instead of reading the
                ' lookup.
                Return CDate("01-Jan-2000")
            Else
                ' Returning Nothing leaves the Date? without a value, which the HasValue check in
                ' the formatted getter and the Is Nothing check in the visibility getter both rely
                ' on.
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.DDStartDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatted text: user code may supply the whole string. Otherwise a present date is written
    ''' as dd-MMM-yy; for example, 7 March 2024 gives "07-Mar-24" under an English UI culture. An
    ''' absent date leaves the result as "".
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim l As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", l) = False Then
                ' The culture passed is CurrentUICulture rather than CurrentCulture, so the month
                ' abbreviation follows the UI language of the calling thread.
                If Me.Debtor_DDStartDate.HasValue Then l = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Default text "DDStart Date" is used only when the user hook supplies no label.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", l) = False Then
                l = GetTextString("DDStartDate","DDStart Date")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Same visibility switch, but the emptiness test for a date is Nothing rather than "".
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing on a Date? is True when it holds no value. A missing debtor
                        ' and an unset start date therefore both hide the field in View mode,
                        ' while a set date always shows.
                        If Me.Debtor_DDStartDate Is Nothing Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the start-date property: a nullable Date from the same lookup, and the same sample
    ''' date in design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public Overloads ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Guarding on the lookup keeps a screen with no debtor from failing; the date
                ' simply reads as absent.
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.GiftAidAgreementDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting follows the start-date rules: the user hook first, then dd-MMM-yy in the UI
    ''' culture, or "" when no date is set.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim l As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", l) = False Then
                ' HasValue is tested first, so an absent date never reaches String.Format and l
                ' stays as the empty string it began as.
                If Me.Debtor_GiftAidAgreementDate.HasValue Then l = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Falls back to GetTextString key "GiftAidAgreementDate" with "Gift Aid Agreement Date" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim l As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", l) = False Then
                l = GetTextString("GiftAidAgreementDate","Gift Aid Agreement Date")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule matches the start date's: explicit user answers win, and under NotSet an
    ''' absent date hides the field only in View mode.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An agreement date that is set keeps the field visible in View mode
                        ' whatever its value.
                        If Me.Debtor_GiftAidAgreementDate Is Nothing Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblContact rather than tblDebtor, yet the value is still read through
    ''' the same Debtor_DebtorLK lookup as the debtor fields above.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
    Public Overloads ReadOnly Property Debtor_ContactName() As String
        Get
            ' Placeholder text in design mode; the 100-character MaxLength in the attribute is not
            ' applied to it or to real values here.
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Contact-name label: the hook first, then GetTextString key "ContactName" with default
    ''' "Contact Name".
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_ContactName", lLabel) = False Then
                lLabel = GetTextString("ContactName","Contact Name")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Standard visibility switch, with a string emptiness test under NotSet.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This unqualified name calls the same property as Me.Debtor_ContactName,
                        ' so every visibility read runs the value getter and its lookup access
                        ' again.
                        If Debtor_ContactName = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Boolean cannot be Nothing, so both design mode and a missing lookup answer False instead.
    ''' </summary>
    <VSEditor("tblContact", "Individual")> _
    Public Overloads ReadOnly Property Debtor_Individual() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' With no lookup, False is returned rather than Nothing, so a page without a
                ' debtor shows the flag as unset.
                If Me.Debtor_DebtorLK Is Nothing Then Return False
                Return Me.Debtor_DebtorLK.Individual
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "Individual", with "Individual" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_Individual", lLabel) = False Then
                lLabel = GetTextString("Individual","Individual")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' For this Boolean field, NotSet returns True in every view mode; a False value does not hide
    ''' it, unlike the empty-string and zero rules of the other fields.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' An Integer category. Design mode returns 1, and a missing lookup returns 0.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")> _
    Public Overloads ReadOnly Property Debtor_ContactCategory() As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' The 0 returned here is the same value the visibility rule below treats as empty,
                ' so a missing debtor hides the category in View mode.
                If Me.Debtor_DebtorLK Is Nothing Then Return 0
                Return Me.Debtor_DebtorLK.ContactCategory
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "ContactCategory", with "Contact Category" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", lLabel) = False Then
                lLabel = GetTextString("ContactCategory","Contact Category")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A category of 0 hides the field in View mode, while any other value,
                        ' such as the design-mode 1, keeps it visible.
                        If Debtor_ContactCategory = 0 Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The title is limited to 10 characters by attribute metadata only; the getter passes the
    ''' stored text through unchanged.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)> _
    Public Overloads ReadOnly Property Debtor_Title() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                ' A missing lookup gives Nothing, which the View-mode test below treats the same
                ' as a blank title.
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.Title
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "Title", with "Title" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_Title", lLabel) = False Then
                lLabel = GetTextString("Title","Title")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to "" here, so a missing and a blank
                        ' title are handled the same way.
                        If Debtor_Title = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' First name, limited to 30 characters by metadata, read from the lookup with a design-mode
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
    Public Overloads ReadOnly Property Debtor_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "FirstName", with "First Name" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_FirstName", lLabel) = False Then
                lLabel = GetTextString("FirstName","First Name")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' View mode hides an empty first name independently of the last name; each
                        ' name field decides its own visibility.
                        If Debtor_FirstName = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Last name follows the same pattern as the first name, including the 30-character metadata
    ''' limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)> _
    Public Overloads ReadOnly Property Debtor_LastName() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.LastName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "LastName", with "Last Name" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_LastName", lLabel) = False Then
                lLabel = GetTextString("LastName","Last Name")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or missing last name hides only this field in View mode.
                        If Debtor_LastName = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The first address line is read from the lookup; empty and missing values are treated alike
    ''' by its visibility getter.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
    Public Overloads ReadOnly Property Debtor_AddressLine1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", lLabel) = False Then
                lLabel = GetTextString("AddressLine1","Address Line 1")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_AddressLine1 = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The second address line is a separate property with its own 50-character metadata limit.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
    Public Overloads ReadOnly Property Debtor_AddressLine2() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", lLabel) = False Then
                lLabel = GetTextString("AddressLine2","Address Line 2")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty second line hides just this row in View mode; the other address
                        ' rows are unaffected.
                        If Debtor_AddressLine2 = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Town comes from the same lookup, with the usual placeholder and Nothing fallback.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)> _
    Public Overloads ReadOnly Property Debtor_Town() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.Town
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "Town", with "Town" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_Town", lLabel) = False Then
                lLabel = GetTextString("Town","Town")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank town hides only the town field in View mode.
                        If Debtor_Town = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' County follows the same pattern as town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)> _
    Public Overloads ReadOnly Property Debtor_County() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.County
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "County", with "County" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_County_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_County", lLabel) = False Then
                lLabel = GetTextString("County","County")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' County visibility is independent of town and post code.
                        If Debtor_County = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The post code has a 10-character MaxLength in metadata only; no validation happens in this
    ''' getter.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
    Public Overloads ReadOnly Property Debtor_PostCode() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.PostCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "PostCode", with "Post Code" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_PostCode", lLabel) = False Then
                lLabel = GetTextString("PostCode","Post Code")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank or missing post code hides the field in View mode.
                        If Debtor_PostCode = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The email address is read as stored; nothing here checks its format.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)> _
    Public Overloads ReadOnly Property Debtor_Email() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.Email
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "Email", with "Email" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Email_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_Email", lLabel) = False Then
                lLabel = GetTextString("Email","Email")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty email hides only this field; Debtor_BlockAllCommunication has
                        ' no bearing on this visibility rule.
                        If Debtor_Email = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The first mobile number is passed through as text with a 20-character metadata limit.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
    Public Overloads ReadOnly Property Debtor_Mobile1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.Mobile1
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "Mobile1", with "Mobile 1" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Mobile1_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", lLabel) = False Then
                lLabel = GetTextString("Mobile1","Mobile 1")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank mobile number hides the field in View mode, independently of the
                        ' land line.
                        If Debtor_Mobile1 = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The first land line follows the same pattern as the mobile number.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
    Public Overloads ReadOnly Property Debtor_LandLine1() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LandLine1 Value)"
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", lLabel) = False Then
                lLabel = GetTextString("LandLine1","Land Line 1")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank land line hides only this field in View mode.
                        If Debtor_LandLine1 = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A nullable Guid, so a contact without this identifier can be represented as Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")> _
    Public Overloads ReadOnly Property Debtor_ZendevioContactID() As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed Guid parsed from a literal instead of reading the
                ' lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With no lookup the result is Nothing, which the visibility rule below treats as
                ' absent.
                If Me.Debtor_DebtorLK Is Nothing Then Return Nothing
                Return Me.Debtor_DebtorLK.ZendevioContactID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "ZendevioContactID", with "Zendevio Contact ID" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", lLabel) = False Then
                lLabel = GetTextString("ZendevioContactID","Zendevio Contact ID")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only Nothing hides the field in View mode; any Guid that is present,
                        ' whatever its value, keeps it visible.
                        If Debtor_ZendevioContactID Is Nothing Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' A Boolean flag; both design mode and a missing lookup yield False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")> _
    Public Overloads ReadOnly Property Debtor_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If Me.Debtor_DebtorLK Is Nothing Then Return False
                Return Me.Debtor_DebtorLK.BlockAllCommunication
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "BlockAllCommunication", with "Block All Communication" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", lLabel) = False Then
                lLabel = GetTextString("BlockAllCommunication","Block All Communication")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' As with Individual, NotSet shows this flag in every mode, whether it is True or False.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute names tblDebtor here, unlike the contact fields, while the value still comes
    ''' from Debtor_DebtorLK.
    ''' </summary>
    <VSEditor("tblDebtor", "Archive")> _
    Public Overloads ReadOnly Property Debtor_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing lookup reads as not archived.
                If Me.Debtor_DebtorLK Is Nothing Then Return False
                Return Me.Debtor_DebtorLK.Archive
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label key "Archive", with "Archive" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label() As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("Debtor_Archive", lLabel) = False Then
                lLabel = GetTextString("Archive","Archive")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Only an explicit Hidden from user code, or an unrecognised result, hides this flag; under
    ''' NotSet it shows in every view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSet
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region
End Class
