' Exposes read-only binding properties that turn the linked Debtor_DebtorLK record into field
' values, display labels and visibility flags, plus a SetDefaults override and a lookup of the
' matching card transaction view model. Most fields come as a triple. The value getter reads
' Debtor_DebtorLK, or a fixed literal when Bootstrapper.IsDesignMode. The _Label getter lets
' UserGetLabelDsc supply text before falling back to XperiosLanguage. The _Visible getter asks
' UserCodeCheckVisibility first and, when that is Notspecified, often calls its own value getter
' and hides empty fields in ViewModeEnum._Unknown. Nothing is cached, so every read recomputes
' from the record and view mode current at that moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Language
Imports Tortenix.Xperios.Models

Partial Public Class DLReceiptViewModel

#Region "Properties"

#Region "Check Visibility"

    ''' <summary>
    ''' Visibility for this status indicator comes only from UserCodeCheckVisibility. Unlike the
    ''' contact fields further down, it reads no data, so with no user-code setting (Notspecified)
    ''' it is shown.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix. The four status getters
            ' differ only in this key string, so changing the Show/Hide mapping means editing all
            ' four together.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified maps to True, so the indicator is visible by default and only an
                ' explicit Hide removes it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any other CheckVisibilityEnum value lands here and hides the indicator, as does
                ' any value the enum gains beyond the three handled above.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pending indicator, keyed "Debtor_LastCardPaymentStatus_Pending". It uses the same decision
    ''' table as the Failed indicator and does not look at any card transaction.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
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
    ''' Nothing makes the status flags mutually exclusive. Failed, Pending, Successful and
    ''' ErrorInProcess can all be visible at once unless UserCodeCheckVisibility hides some of them.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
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
    ''' ErrorInProcess indicator. Which status a user actually sees is decided entirely by
    ''' UserCodeCheckVisibility, never by the transaction data.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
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
    ''' The VSEditor attribute names the tblContact column and a 100-character limit. The getter
    ''' itself does no trimming or length check, so it returns the value exactly as it sits on the
    ''' record.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' In design mode the record is not read at all. The fixed literal is non-empty, so
            ' Debtor_ContactName_Visible also treats the field as present there.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' The null-conditional yields Nothing rather than throwing when Debtor_DebtorLK is
                ' Nothing. Comparisons with "" in the visibility getter still work, because VB
                ' string equality treats Nothing as equal to an empty string.
                Return Debtor_DebtorLK?.ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Labels resolve in two tiers. UserGetLabelDsc is tried first with the Debtor_-prefixed key;
    ''' when it returns False, the text comes from XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            ' lbl starts as "", so the variable holds a defined string before UserGetLabelDsc is
            ' called.
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_ContactName", lbl) Then
                ' The language key is the bare column name without the Debtor_ prefix, and the
                ' second argument is the default English text.
                lbl = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Visibility is a three-level decision. Hide or Show from UserCodeCheckVisibility wins
    ''' outright. Under Notspecified the view mode decides, and only in ViewModeEnum._Unknown does
    ''' the field's own value matter.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only _Unknown is special-cased. Every other view mode shows the field even
                    ' when it is empty.
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' With no linked record, Debtor_ContactName is Nothing and Nothing =
                            ' "" is True, so the field is hidden. With ContactName "Main Office"
                            ' the comparison is False and the field is shown.
                            If Debtor_ContactName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Unrecognised check results hide the field, the same as for the status
                ' indicators.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty form, so this field's _Visible getter applies no emptiness test.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If() over the nullable result maps a missing Debtor_DebtorLK to False. An absent
                ' record therefore reads exactly like a stored False.
                Return If(Debtor_DebtorLK?.Individual, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key "Debtor_Individual"; the language fallback uses "Individual" as both key and
    ''' default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_Individual", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified the inner Select Case on ViewMode has no branch bodies, so
                ' control always reaches Return True. The flag shows in every view mode, including
                ' _Unknown, even when its value is False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown

                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ContactCategory is an Integer, so the attribute carries no MaxLength. The visibility getter
    ''' treats 0 as "no value".
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than 0, which keeps the field visible under the
                ' _Unknown-mode check in Debtor_ContactCategory_Visible.
                Return 1
            Else
                ' A missing linked record yields 0, the same number the visibility getter treats
                ' as empty.
                Return If(Debtor_DebtorLK?.ContactCategory, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_ContactCategory", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Emptiness here is numeric, not a string comparison against "".
    ''' </summary>
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' With no linked record the category is 0, so the field hides in
                            ' _Unknown mode; a category of 3 shows it. A stored category of 0
                            ' cannot be told apart from a missing record here.
                            If Debtor_ContactCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Title's attribute limit of 10 characters is the shortest text limit here, shared only with
    ''' PostCode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' Returns Nothing, not "", when no record is linked. A caller that invokes string
                ' methods on the result must handle Nothing.
                Return Debtor_DebtorLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_Title", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ContactName: in _Unknown mode a missing or empty Title hides the field.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' A Title made only of spaces is not equal to "", so it still counts
                            ' as present and the field stays visible.
                            If Debtor_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName (30 characters) and LastName share this shape but are shown or hidden
    ''' independently of each other.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Debtor_DebtorLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_FirstName", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' The check calls Debtor_FirstName, so it inherits that getter's
                            ' design-mode literal and null-conditional behaviour rather than
                            ' reading the record directly.
                            If Debtor_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastName has the same 30-character attribute limit as FirstName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return Debtor_DebtorLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_LastName", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' In _Unknown mode, FirstName "" and LastName "X" give
                            ' Debtor_FirstName_Visible False and Debtor_LastName_Visible True.
                            If Debtor_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each address column has its own value, label and visibility getters, so the lines are
    ''' checked independently of one another.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Return Debtor_DebtorLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine1", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' AddressLine1 being empty hides only this line. AddressLine2, Town,
                            ' County and PostCode each apply their own test.
                            If Debtor_AddressLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same 50-character attribute limit as AddressLine1, Town and County.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Return Debtor_DebtorLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_AddressLine2", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' In _Unknown mode, a record with only a first address line shows
                            ' AddressLine1 and hides AddressLine2.
                            If Debtor_AddressLine2 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town follows the text-field pattern: a design-mode literal, otherwise the record value or
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                Return Debtor_DebtorLK?.Town
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_Town", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' An empty Town hides only in _Unknown mode; other modes show an empty
                            ' Town field.
                            If Debtor_Town = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County has the same 50-character limit and the same Nothing-when-no-record behaviour as
    ''' Town.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                Return Debtor_DebtorLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_County", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            If Debtor_County = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PostCode shares Title's 10-character attribute limit. The getter does not enforce it.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                Return Debtor_DebtorLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_PostCode", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' With no linked record or an empty post code, the field hides only in
                            ' _Unknown mode.
                            If Debtor_PostCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email and FinanceEmail are separate columns with separate visibility, so either can be
    ''' hidden under the _Unknown rule while the other shows.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Return Debtor_DebtorLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_Email", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' An Email holding only whitespace is not "" and is treated as
                            ' present.
                            If Debtor_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FinanceEmail has the same 100-character attribute limit as Email and is read straight from
    ''' the record with no fallback to Email.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FinanceEmail Value)"
            Else
                Return Debtor_DebtorLK?.FinanceEmail
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_FinanceEmail", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' No fallback to Debtor_Email here: an empty FinanceEmail hides this
                            ' field in _Unknown mode even when Email is filled.
                            If Debtor_FinanceEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Mobile1 and LandLine1 both carry a 20-character attribute limit and are read without any
    ''' formatting.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Return Debtor_DebtorLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_Mobile1", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' Each phone number field is hidden or shown independently under the
                            ' _Unknown rule.
                            If Debtor_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LandLine1 is returned exactly as stored, or Nothing when Debtor_DebtorLK is Nothing.
    ''' </summary>
    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                Return Debtor_DebtorLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_LandLine1", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            If Debtor_LandLine1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the only nullable value in the file. It is Nothing when either the record or its
    ''' stored ID is absent.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            ' Design mode returns a parsed Guid, which is non-Nothing, so
            ' Debtor_ZendevioContactID_Visible treats the field as present.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Missing record and missing ID both give Nothing, so the two cases cannot be told
                ' apart here.
                Return Debtor_DebtorLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_ZendevioContactID", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown
                            ' Emptiness for a Guid? is Is Nothing rather than = "". Any Guid value
                            ' counts as present and keeps the field visible in _Unknown mode.
                            If Debtor_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read like Individual: a missing record gives False through the If() fallback.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A record that is not loaded reads as False, so a caller cannot distinguish "not
                ' blocked" from "no record".
                Return If(Debtor_DebtorLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_BlockAllCommunication", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown

                    End Select
                    ' As with Debtor_Individual_Visible, Notspecified always reaches this line, so
                    ' the checkbox shows in every view mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Override key "Debtor_Archive", with "Archive" as both the language key and the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Debtor_Archive", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum._Unknown

                    End Select
                    ' Archive visibility never looks at data. Notspecified passes through the
                    ' empty view-mode switch and returns True.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Status is assigned before MyBase.SetDefaults runs, so the base logic sees it already set.
    ''' The Boolean returned is the base's result, unchanged.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        Me.Status = "A"
        Return MyBase.SetDefaults()
    End Function

    ''' <summary>
    ''' The card transaction view model is found by lookup rather than stored, so it always reflects
    ''' whatever LinkedDLInvoiceViewModel currently holds.
    ''' </summary>
    Public ReadOnly Property CardTransactionViewModel As CardTransactionViewModel
        Get
            ' Returning early when either input is Nothing avoids reading .Value on an empty
            ' nullable CardTransaction and dereferencing a missing invoice view model.
            If CardTransaction Is Nothing OrElse LinkedDLInvoiceViewModel Is Nothing Then Return Nothing
            ' This is a linear search over the linked invoice's VmList, repeated on every read.
            ' The first view model whose CardTransaction equals this one's is returned, so
            ' duplicates resolve to the earliest in list order. No match gives Nothing through
            ' FirstOrDefault.
            Return LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList.Where( _
                Function(x) x.CardTransaction = Me.CardTransaction.Value).FirstOrDefault()
        End Get
    End Property


#End Region

End Class
