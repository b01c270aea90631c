' Exposes a tuition applicant's debtor contact fields and discount code fields as read-only view
' properties, with up to three properties per field: a value, a label and a visibility flag.
' Values are read through the Debtor_DebtorLK and DiscountCodeID_DiscountCodeLK lookups with
' null-conditional access, so a missing lookup yields Nothing or a default instead of an
' exception, and design mode substitutes fixed sample values. Labels ask UserGetLabelDsc for an
' override first and fall back to XperiosLanguage.GetLanguageString with a key and default English
' text. Visibility asks UserCodeCheckVisibility by a key string, and only its Notspecified result
' lets the view mode and the field's own value decide. Each field passes the same key to both
' hooks, equal to the property name without its "_Label" or "_Visible" suffix.
Imports System.Xml.Serialization
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.Text
Imports Microsoft.SqlServer.Management.SqlParser
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor.SDK
Imports VelneNor.SDK.Models

Partial Public Class TuitionApplicantViewModel

#Region "Debtor_Key_Fields"

#Region "Summary Fields"

#End Region

#End Region

#Region "Debtor_Card_Details_Payment_Status"

#Region "Summary Fields"

#End Region

    ''' <summary>
    ''' Visibility for the pending card payment status comes from UserCodeCheckVisibility alone.
    ''' There is no value to test, so Notspecified shows the item in every view mode, read-only
    ''' included.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any CheckVisibilityEnum value other than Hide, Show and Notspecified lands here
                ' and hides the item. Every visibility property in this file ends the same way, so
                ' a new enum member hides all of them until each Select gets a case for it.
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the pending status: only the user-code hook can hide the successful status, and
    ''' Notspecified shows it whatever the view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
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
    ''' The error-in-process status follows the same three-way decision, keyed by
    ''' "Debtor_LastCardPaymentStatus_ErrorInProcess".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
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

#End Region

    'Debtor_ContactName

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' The design-mode check runs before the lookup is touched, so the designer never reads
            ' Debtor_DebtorLK. Because the placeholder text is not empty,
            ' Debtor_ContactName_Visible also shows the field in the designer, even in read-only
            ' view.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            ' When Debtor_DebtorLK is Nothing, the null-conditional returns Nothing instead of
            ' throwing. The visibility check below then treats that Nothing as an empty name.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property

    ''' <summary>
    ''' The label is resolved in two steps: a per-field override from UserGetLabelDsc, else the
    ''' language string for key "ContactName", with "Contact Name" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            ' LabelDsc starts as "". If UserGetLabelDsc reports True without filling it, the label
            ' comes back empty rather than Nothing.
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc hands its text back through LabelDsc. A False result means no
            ' override, so the call falls through to the language table.
            If Me.UserGetLabelDsc("Debtor_ContactName", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Hide gives False and Show gives True. Notspecified gives True, except in read-only view when
    ''' the contact name is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the read-only view hides empty values. In every other view mode the
                    ' field stays visible even when it holds nothing.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In VB a Nothing string compares equal to "", so this also catches a
                        ' missing lookup. Example: read-only view with Debtor_DebtorLK Nothing;
                        ' Debtor_ContactName returns Nothing, Nothing = "" is True, and the result
                        ' is False.
                        If Debtor_ContactName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean field. The Integer literal 0 on the design-mode path and on the missing-lookup path
    ''' converts to False.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' The explicit Is Nothing test returns a concrete 0, which becomes False, when the
            ' lookup is missing. The property therefore never has to turn the Nothing from ?. into
            ' a Boolean.
            Return If(Debtor_DebtorLK Is Nothing, 0, Debtor_DebtorLK?.Individual)
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Individual", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state to test. With Notspecified this flag is shown in every view
    ''' mode, including read-only when its value is False.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_ContactCategory

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' Design mode returns 1, a non-zero category, so Debtor_ContactCategory_Visible treats
            ' it as filled and shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' A missing lookup yields 0, the same value the visibility check below counts as
            ' empty.
            Return If(Debtor_DebtorLK Is Nothing, 0, Debtor_DebtorLK?.ContactCategory)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactCategory", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' For an Integer, Nothing means 0. Both a stored category of 0 and a
                        ' missing lookup hide the field in read-only view, and this check cannot
                        ' tell them apart.
                        If Debtor_ContactCategory = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' Title reads the same way as the other contact strings. Its design-mode text is what
            ' Debtor_Title_Visible compares in the designer, so the title always shows there.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If
            Return Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim LabelDsc As String = ""
            ' The key passed to UserGetLabelDsc is the full field name "Debtor_Title". The
            ' language lookup uses only the column name "Title", so several tables can share one
            ' language entry.
            If Me.UserGetLabelDsc("Debtor_Title", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A title of only spaces is not equal to "", so " " still counts as filled
                        ' and shows in read-only view. Only a zero-length value or Nothing hides
                        ' it.
                        If Debtor_Title = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_FirstName

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            ' Returns Nothing when Debtor_DebtorLK is Nothing. FirstName and LastName are read
            ' separately, so each may be missing on its own.
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_FirstName", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Each name part is tested on its own. In read-only view, a debtor with a
                        ' last name but no first name shows only the LastName field.
                        If Debtor_FirstName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_LastName

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            ' Same null-conditional read as FirstName; no design-mode value reaches the lookup.
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_LastName", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Example: read-only view, LastName "Smith" gives "Smith" = "" False, so
                        ' the field shows; LastName "" gives True, so it hides.
                        If Debtor_LastName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_AddressLine1

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If
            ' Address lines are plain pass-throughs of the lookup columns; nothing is trimmed or
            ' joined here.
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine1", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' AddressLine1 and AddressLine2 decide visibility separately. A blank
                        ' second line hides in read-only view while the first stays shown.
                        If Debtor_AddressLine1 = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_AddressLine2

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine2", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Read-only view with AddressLine2 Nothing: Nothing = "" is True, so the
                        ' result is False and the row disappears.
                        If Debtor_AddressLine2 = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_Town

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If
            ' Town follows the same null-conditional path as the address lines; a missing lookup
            ' gives Nothing.
            Return Debtor_DebtorLK?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Town", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An empty town hides only in read-only view; Show from the user-code hook
                        ' keeps it visible even when empty.
                        If Debtor_Town = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_County

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If
            ' County returns Nothing when there is no debtor lookup, and the check below then
            ' hides it in read-only view.
            Return Debtor_DebtorLK?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_County", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Because of the Notspecified rule, a Show from UserCodeCheckVisibility
                        ' overrides the emptiness test, while a Hide wins in every view mode.
                        If Debtor_County = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_PostCode

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If
            ' PostCode has a MaxLength of 10 on its attribute; the getter returns the stored text
            ' unchanged.
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_PostCode", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Example: Notspecified in read-only view with PostCode Nothing gives
                        ' False. The same state in any other view mode gives True.
                        If Debtor_PostCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_Email

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If
            ' Email and FinanceEmail are separate columns read the same way. One may be present
            ' while the other is Nothing.
            Return Debtor_DebtorLK?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Email", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A blank Email hides only itself; FinanceEmail has its own check below.
                        If Debtor_Email = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_FinanceEmail

    <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FinanceEmail Value)"
            End If
            ' FinanceEmail returns Nothing when Debtor_DebtorLK is Nothing.
            Return Debtor_DebtorLK?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_FinanceEmail", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Same read-only emptiness rule as Email, keyed by "Debtor_FinanceEmail"
                        ' for both the visibility hook and the label hook.
                        If Debtor_FinanceEmail = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_Mobile1

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If
            ' Phone values come through as stored text; no formatting is applied here.
            Return Debtor_DebtorLK?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Mobile1", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Read-only view hides an empty Mobile1 independently of LandLine1, so a
                        ' debtor with only a land line shows just that number.
                        If Debtor_Mobile1 = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_LandLine1

    <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If
            ' LandLine1 is read through the same lookup and yields Nothing when it is missing.
            Return Debtor_DebtorLK?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_LandLine1", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Example: Notspecified, read-only view and LandLine1 "" give False.
                        ' Notspecified with the view not read-only gives True.
                        If Debtor_LandLine1 = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_ZendevioContactID

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As System.Nullable(Of Guid)
        Get
            ' Design mode returns a constructed Guid, which is a value and never Nothing, so
            ' Debtor_ZendevioContactID_Visible shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If
            ' ?. on this nullable Guid member gives Nothing when Debtor_DebtorLK is missing, which
            ' fits the property's Nullable(Of Guid) type.
            Return Debtor_DebtorLK?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_ZendevioContactID", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Is Nothing tests only whether a value is present. Any Guid value,
                        ' whatever its contents, keeps the field visible in read-only view; only a
                        ' missing lookup or a null column hides it.
                        If Debtor_ZendevioContactID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_BlockAllCommunication

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            ' As with Debtor_Individual, a missing lookup gives 0, which converts to False.
            Return If(Debtor_DebtorLK Is Nothing, 0, Debtor_DebtorLK?.BlockAllCommunication)
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_BlockAllCommunication", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag with no emptiness test: Notspecified shows it in all view modes, whether its
    ''' value is True or False.
    ''' </summary>
    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    'Debtor_Archive

    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            ' Neither getter for Debtor_Archive reads a stored value. The label comes from the two
            ' hooks, and Notspecified visibility is True in every view mode.
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_Archive", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Debtor_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim ViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
    Public ReadOnly Property DiscountCodeID_DiscountCode As String
        Get
            ' Discount code fields read through a second lookup, DiscountCodeID_DiscountCodeLK,
            ' with the same design-mode and null-conditional rules as the debtor fields.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCode Value)"
            End If
            ' With no discount lookup this returns Nothing rather than throwing.
            Return DiscountCodeID_DiscountCodeLK?.DiscountCode
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCode", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountCode", "Discount Code")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing discount lookup gives Nothing, which equals "" in VB. An
                        ' applicant with no discount code therefore has this field hidden in
                        ' read-only view.
                        If DiscountCodeID_DiscountCode = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc As String
        Get
            ' The design-mode text is not empty, so DiscountCodeID_DiscountCodeDsc_Visible shows
            ' the description in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountCodeDsc Value)"
            End If
            Return DiscountCodeID_DiscountCodeLK?.DiscountCodeDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("DiscountCodeID_DiscountCodeDsc", LabelDsc) = False Then
                ' The default text matches the one used for DiscountCodeID_DiscountCode. Both
                ' labels read "Discount Code" unless UserGetLabelDsc or the language table
                ' supplies another.
                Return XperiosLanguage.GetLanguageString("DiscountCodeDsc", "Discount Code")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_DiscountCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_DiscountCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' The description is tested on its own. A code with an empty description
                        ' shows the code but hides the description in read-only view.
                        If DiscountCodeID_DiscountCodeDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    <VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
    Public ReadOnly Property DiscountCodeID_DiscountCodeType As String
        Get
            ' Design mode returns the single character "P", which fits the MaxLength of 1 on the
            ' attribute.
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If
            ' With no discount lookup this returns Nothing. A VB comparison such as Nothing = "P"
            ' is False, while Nothing = "" is True.
            Return DiscountCodeID_DiscountCodeLK?.DiscountCodeType
        End Get
    End Property

End Class
