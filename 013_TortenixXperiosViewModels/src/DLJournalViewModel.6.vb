' Presents fields of the debtor record held in Debtor_DebtorLK to a journal view, each as a value
' and a label, with most also having a visibility flag and two having formatted text. Value
' getters return a fixed placeholder in design mode; otherwise they read the matching member of
' Debtor_DebtorLK, or return Nothing when no debtor is loaded. Label getters give UserGetLabelDsc
' the first chance to supply text, then fall back to XperiosLanguage, keyed by the field name with
' an English default. Visibility getters ask UserCodeCheckVisibility using the field's name: Hide
' and Show are final, and Notspecified usually shows the field except in Browse mode when its
' value is empty. No state is kept in these properties, so every result follows the current
' Debtor_DebtorLK, ViewMode and user hooks each time it is read.
Imports System.ComponentModel
Imports System.Threading
Imports Microsoft.CodeAnalysis
Imports Tortenix.Xperios.Core
Imports VelneNor.Xero.Accounting

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "Display options"

    ''' <summary>
    ''' Visibility is decided in three tiers: an explicit Hide or Show from the user hook wins
    ''' outright, and Notspecified falls back to a rule based on the value and the view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible() As Boolean
        Get

            ' The key is the property name without the _Visible suffix, the same convention every
            ' visibility getter in this region follows, so a rename must keep both in step.
            Select Case Me.UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                ' With no user decision, an empty date is hidden only while browsing; in any other
                ' view mode the field stays visible even when it holds no date.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If Me.Debtor_LastInvoiceDate Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            ' Reached only when UserCodeCheckVisibility returns a value outside the three handled
            ' members, in which case the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblDebtor as the source table, while the contact fields further down
    ''' name tblContact, yet all of them read from the same Debtor_DebtorLK object.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            ' In design mode a fixed date is returned so the designer has something to render;
            ' CDate parses the literal string at run time.
            If Bootstrapper.IsDesignMode() Then Return CDate("01-Jan-2000")

            ' A debtor that has not been looked up yet, or a lookup that found nothing, leaves
            ' Debtor_DebtorLK as Nothing, and the getter must not dereference it.
            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.LastPaymentDate
            Else
                ' Returning Nothing gives an empty Date?, which both the _Formatted and the
                ' _Visible getters test with Is Nothing.
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get

            ' Starts as an empty string, so with no override and no date the formatted text is ""
            ' rather than Nothing.
            Dim fmtValue As String = ""
            ' The user hook gets first say: when it returns True, whatever fmtValue holds after
            ' the call is returned as is and the built-in date formatting is skipped.
            Dim UserOverride As Boolean = UserGetFormattedValue("Debtor_LastPaymentDate", fmtValue)
            If Not UserOverride Then
                ' Formatting a missing date is avoided, so an empty payment date yields "" instead
                ' of text produced from Nothing.
                If Not Debtor_LastPaymentDate Is Nothing Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year, using the UI culture for the month name; under an English UI
                    ' culture the design-mode value formats as "01-Jan-00".
                    fmtValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
                End If
            End If

            ' The result is therefore the override text, the formatted date, or "", depending on
            ' which branch ran.
            Return fmtValue
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            ' UserGetLabelDsc returning True means a user-defined label was supplied and the
            ' language lookup is skipped.
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentDate", _Label) Then
                ' The language key is the bare field name without the Debtor_ prefix, and the
                ' second argument is the English fallback text.
                _Label = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return _Label
        End Get
    End Property

    ''' <summary>
    ''' Same tiered rule as the other visibility getters, with emptiness tested as a null date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Browse mode hides an absent payment date; other modes keep the field
                    ' shown.
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        If Me.Debtor_LastPaymentDate Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            ' Reached only for a visibility value outside the three handled members.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 1, matching the single-character status codes mapped in the
    ''' _Formatted getter below.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' The design-mode placeholder "E" is one of the mapped codes, so the formatted text
            ' shows "Card Expired" in the designer.
            If Bootstrapper.IsDesignMode() Then Return "E"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.LastCardPaymentStatus
            Else
                ' Nothing here flows into the _Formatted getter, which turns it into an empty
                ' string, and into the _Visible getter.
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get

            Dim fmtValue As String = ""
            ' A True result from the user hook skips the code-to-text mapping entirely and returns
            ' the hook's text.
            Dim UserOverride As Boolean = UserGetFormattedValue("Debtor_LastCardPaymentStatus", fmtValue)
            If Not UserOverride Then
                ' A missing status is handled before the Select Case so that no case is matched
                ' against Nothing.
                If Me.Debtor_LastCardPaymentStatus Is Nothing Then
                    fmtValue = ""
                Else
                    ' Five codes map to fixed English text; unlike the labels, these strings are
                    ' not passed through XperiosLanguage.
                    Select Case Me.Debtor_LastCardPaymentStatus
                        '@enumstart@:CardPayStatus
                        Case "E" : fmtValue = "Card Expired"
                        Case "F" : fmtValue = "Failed"
                        Case "P" : fmtValue = "Pending"
                        Case "S" : fmtValue = "Successful"
                        Case "X" : fmtValue = "Error In Process"
                        '@enumend@
                        Case Else
                            ' Any code outside the five, for example "Z", shows as an empty string
                            ' rather than as the raw code.
                            fmtValue = ""
                    End Select
                End If

            End If
            ' Returns the override text, one of the five mapped texts, or "".
            Return fmtValue
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible() As Boolean
        Get

            ' Tiered rule as above, keyed on the status field itself rather than on any single
            ' status option.
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' In Visual Basic string equality, Nothing compares equal to "", so both a
                        ' missing debtor and a blank status hide the field in Browse mode; an
                        ' unknown code stays visible even though its formatted text is empty.
                        If Me.Debtor_LastCardPaymentStatus = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            ' Reached only for a visibility value outside the three handled members.
            Return False
        End Get
    End Property
    'Card Expired
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible() As Boolean
        Get

            ' Each status option has its own visibility key, formed from the field name plus the
            ' option name; Notspecified shows the option without checking view mode or value, so
            ' only an explicit Hide removes it.
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No emptiness test applies here, unlike the field-level getter.
                    Return True
            End Select
            Return False
        End Get
    End Property
    'Failed
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible() As Boolean
        Get

            ' Option visibility for code "F"; the default is shown unless the user hook says Hide.
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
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
    'Pending
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible() As Boolean
        Get

            ' Option visibility for code "P"; the default is shown unless the user hook says Hide.
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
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
    'Successful
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible() As Boolean
        Get

            ' Option visibility for code "S"; the default is shown unless the user hook says Hide.
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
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

    'Error In Process
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible() As Boolean
        Get

            ' Option visibility for code "X"; the key drops the spaces from the display text,
            ' giving ErrorInProcess.
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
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
    ''' The attribute names tblContact with MaxLength 100, although the value itself comes from the
    ''' debtor lookup object.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' Contact and address fields return a bracketed "(Name Value)" placeholder in design
            ' mode, so the designer shows which field is bound where.
            If Bootstrapper.IsDesignMode() Then Return "(ContactName Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.ContactName
            Else
                ' Nothing rather than "" is returned when no debtor is loaded; the visibility test
                ' below treats both alike.
                Return Nothing
            End If

        End Get
    End Property


    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim _Label As String = ""
            ' A user-supplied label wins; otherwise the "ContactName" language key is used, with
            ' an English fallback.
            If Not UserGetLabelDsc("Debtor_ContactName", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Because Nothing equals "" in Visual Basic string comparison, a missing
                        ' debtor and a blank name both hide the field while browsing.
                        If Me.Debtor_ContactName = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean, not nullable, so there is no separate "unknown" state for this field.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' The design-mode placeholder is False, the same value a missing debtor produces.
            If Bootstrapper.IsDesignMode() Then Return False

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.Individual
            Else
                ' Nothing converts to False for a Boolean, so with no debtor loaded this reads as
                ' not an individual and cannot be told apart from a real False.
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Browse branch is empty, so with no user decision the field is always
                    ' shown; a False value is treated as meaningful rather than empty.
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        'nothing useful in this column to display.
                    End If

                    Return True

            End Select

            ' Reached only for a visibility value outside the three handled members.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A plain Integer, so absence has to be represented by a number rather than by Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The design-mode placeholder is 1, a non-zero value, so the field stays visible in
            ' Browse mode at design time.
            If Bootstrapper.IsDesignMode() Then Return 1

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.ContactCategory
            Else
                ' Nothing converts to 0 for an Integer, so no debtor reads as category 0.
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Comparing an Integer with Nothing compares it with 0, so in Browse mode
                        ' category 0 and a missing debtor are both hidden.
                        If Me.Debtor_ContactCategory = Nothing Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 10 for the title.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(Title Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                ' Passes through whatever the lookup object holds, including Nothing, without
                ' trimming.
                Return Debtor_DebtorLK.Title
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_Title", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' A missing debtor or a blank title hides the field in Browse mode, since
                        ' Nothing equals "" here.
                        If Me.Debtor_Title = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 30 for the first name.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(FirstName Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.FirstName
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing first names are hidden only while browsing.
                        If Me.Debtor_FirstName = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 30, the same as the first name.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(LastName Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.LastName
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing last names are hidden only while browsing.
                        If Me.Debtor_LastName = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 50, shared by both address lines, the town and the county.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(AddressLine1 Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.AddressLine1
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Each address part is hidden on its own, so a blank first line can
                        ' disappear while the second line stays visible.
                        If Me.Debtor_AddressLine1 = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second address line; follows the same read, label and visibility pattern as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(AddressLine2 Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.AddressLine2
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' A blank second line, which is common, hides only this field while
                        ' browsing.
                        If Me.Debtor_AddressLine2 = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 50 for the town.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(Town Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.Town
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_Town", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing town hides the field in Browse mode only.
                        If Me.Debtor_Town = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 50 for the county.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(County Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.County
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_County", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing county hides the field in Browse mode only.
                        If Me.Debtor_County = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 10 for the post code.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(PostCode Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.PostCode
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing post code hides the field in Browse mode only.
                        If Me.Debtor_PostCode = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 100 for the email address.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(Email Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                ' Returned as stored; no format check is applied here.
                Return Debtor_DebtorLK.Email
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_Email", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing email hides the field in Browse mode only.
                        If Me.Debtor_Email = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A separate address from Debtor_Email, also with MaxLength 100, and it has its own label and
    ''' visibility keys.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(FinanceEmail Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.FinanceEmail
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_FinanceEmail", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Its visibility is independent of Debtor_Email, so either address can be
                        ' hidden while the other is shown.
                        If Me.Debtor_FinanceEmail = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 20, the same as the land line.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(Mobile1 Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.Mobile1
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing mobile number hides the field in Browse mode only.
                        If Me.Debtor_Mobile1 = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records MaxLength 20 for the land line.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode() Then Return "(LandLine1 Value)"

            If Not Debtor_DebtorLK Is Nothing Then
                Return Debtor_DebtorLK.LandLine1
            Else
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return _Label
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Empty or missing land line hides the field in Browse mode only.
                        If Me.Debtor_LandLine1 = "" Then
                            Return False
                        End If
                    End If

                    Return True

            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid, so no debtor and a debtor without this ID can both be returned as Nothing.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            ' In design mode a fixed Guid parsed from a literal string is returned instead of
            ' reading the lookup object.
            If Bootstrapper.IsDesignMode() Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Not Debtor_DebtorLK Is Nothing Then
                ' ZendevioContactID is nullable, so a missing debtor yields Nothing here rather
                ' than a default Guid.
                Return Debtor_DebtorLK.ZendevioContactID
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' User label first, then the "ZendevioContactID" language key with an English fallback.
    ''' </summary>
    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim _Label As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", _Label) Then
                _Label = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _Label
        End Get
    End Property

#End Region

End Class
