' Exposes debtor contact fields on the payment schedule view model, read from the Debtor_DebtorLK
' lookup object, each with companion _Label and _Visible properties for the view. Value getters
' return fixed values in design mode. Otherwise they read Debtor_DebtorLK and yield Nothing, False
' or 0 when no debtor is loaded. Label getters let UserGetLabelDsc supply the text before falling
' back to XperiosLanguage. Visible getters ask UserCodeCheckVisibility first, and only when it
' answers Notspecified do they decide themselves, mostly by hiding an empty value in Summary view
' and showing it in every other mode. The last card payment status also gets a decoded display
' text and one visibility flag per status code.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PaymentScheduleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Decides whether the last payment date appears. A user-code Hide or Show answer wins
    ''' outright. Otherwise Summary view hides the field while Debtor_LastPaymentDate is Nothing,
    ''' and every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        If Me.Debtor_LastPaymentDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only if UserCodeCheckVisibility returns a value other than Hide, Show or
            ' Notspecified; the field then stays hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the contact fields below, which name tblContact, this attribute names tblDebtor with
    ''' a length of one. That length matches the single-letter codes decoded in
    ''' Debtor_LastCardPaymentStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' In design mode the raw code is "E", so the formatted property shows "Card Expired"
            ' in the designer unless a user formatter overrides it.
            If Bootstrapper.IsDesignMode Then
                Return "E"
            End If
            ' The null-conditional access returns Nothing when no debtor lookup object is loaded.
            ' The formatted and visibility properties then treat the status as empty.
            Return Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status into display text. For example, a stored "F" becomes "Failed"
    ''' and "X" becomes "Error In Process".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim FormattedValue As String = ""

            ' A user formatter gets the first say. When it returns True, the text it wrote into
            ' FormattedValue is shown as is and the built-in mapping below is skipped.
            If UserGetFormattedValue("Debtor_LastCardPaymentStatus", FormattedValue) Then
                Return FormattedValue
            End If

            ' With no debtor loaded the status is Nothing, and the display text is empty rather
            ' than a status name.
            If Me.Debtor_LastCardPaymentStatus Is Nothing Then
                Return ""
            Else
                ' These display texts are returned literally. Unlike the labels, they are not
                ' looked up through XperiosLanguage.
                Select Case Me.Debtor_LastCardPaymentStatus
                    Case "E"
                        Return "Card Expired"
                    Case "F"
                        Return "Failed"
                    Case "P"
                        Return "Pending"
                    Case "S"
                        Return "Successful"
                    Case "X"
                        Return "Error In Process"

                    ' Any unlisted code, such as "Z", displays as an empty string.
                    ' Debtor_LastCardPaymentStatus_Visible still treats such a code as a value, so
                    ' Summary view shows the field with blank text.
                    Case Else
                        Return ""
                End Select
            End If

        End Get
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when that call reports True. Otherwise XperiosLanguage
    ''' is asked with the key "LastCardPaymentStatus" and the readable text as its second argument.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Debtor_LastCardPaymentStatus", LabelDsc) Then
                Return LabelDsc
            End If
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            ' Hide and Show from user code override the view-mode rule below, so a user rule can
            ' show the field even when no status is stored.
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    'Summary only will take exact field value, no formating
                    If Me.ViewMode = enViewMode.Summary Then
                        ' VB string equality treats Nothing as equal to "", so Summary view hides
                        ' the field both for an empty code and when no debtor is loaded.
                        If Me.Debtor_LastCardPaymentStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Fallback for any other answer from UserCodeCheckVisibility; the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The five per-status flags each use their own visibility key and never read the current
    ''' status value. With no user rule, every status element is shown in all view modes, Summary
    ''' included, whatever the debtor's actual status.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the Card Expired flag, under the key
    ''' "Debtor_LastCardPaymentStatus_Failed".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Hiding this element through user code affects only the Pending element; the other status
    ''' flags keep their own answers.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' With no user rule this returns True even when the current status is not "S".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Hide answer for this key removes only the error element, leaving the four other status
    ''' elements shown.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")

                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the ContactName column of tblContact with a length of
    ''' 100. The getter only reads the value and does not check that length.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", maxlength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If

            ' Debtor_DebtorLK is read once into a local. When it is Nothing, the null-conditional
            ' access below returns Nothing instead of throwing.
            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim LabelDssc As String = ""
            ' The single-line If returns the user label at once. The XperiosLanguage lookup runs
            ' only when UserGetLabelDsc returns False.
            If UserGetLabelDsc("Debtor_ContactName", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            ' Hide or Show from user code settles the answer before view mode is considered.
            Select Case UserCodeCheckVisibility("Debtor_ContactName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' Nothing and "" compare equal in VB, so Summary view hides the name both
                        ' for a blank name and when no debtor is loaded.
                        If Me.Debtor_ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean field of tblContact; the attribute gives no length.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            ' A Boolean cannot carry Nothing, so with no debtor this reports False, the same as a
            ' contact that is not marked Individual.
            Return If(LKObj Is Nothing, False, LKObj.Individual)
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_Individual", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("Individual", "Individual")
        End Get
    End Property

    ''' <summary>
    ''' In the Notspecified case the checkbox is shown in every view mode. Unlike the text fields,
    ''' Summary view does not hide a False value.
    ''' </summary>
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Individual")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim State As enViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a non-zero category, so the Summary rule in
                ' Debtor_ContactCategory_Visible shows the field in the designer.
                Return 1
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            ' Without a debtor the category reads as 0. The Summary check below therefore cannot
            ' tell a missing debtor from a stored category of 0.
            Return If(LKObj Is Nothing, 0, LKObj.ContactCategory)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Debtor_ContactCategory", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ContactCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' For this integer field the Summary hide test is zero rather than an
                        ' empty string.
                        If Me.Debtor_ContactCategory = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The title column is limited to 10 characters by the attribute, the shortest of the contact
    ''' text fields here.
    ''' </summary>
    <VSEditor("tblContact", "Title", maxlength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            ' The design-mode text is non-empty, so the Summary rule shows this field in the
            ' designer.
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_Title", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("Title", "Title")
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Title")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' A Nothing title, including the no-debtor case, compares equal to "" and
                        ' is hidden in Summary view.
                        If Me.Debtor_Title = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' First and last names share a length of 30, shorter than the 100 allowed for ContactName.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", maxlength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_FirstName", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FirstName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' A name of only spaces is not equal to "", so Summary view still shows
                        ' it.
                        If Me.Debtor_FirstName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LastName", maxlength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            ' Returns Nothing when no debtor is loaded, which the visibility check treats as
            ' empty.
            Return LKObj?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_LastName", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' The Summary test uses the raw value, so trimming or formatting does not
                        ' affect whether the field shows.
                        If Me.Debtor_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Both address lines, Town and County use a length of 50 in tblContact.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", maxlength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine1", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        If Me.Debtor_AddressLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", maxlength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_AddressLine2", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AddressLine2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' An empty second address line is common. In Summary view it is dropped,
                        ' while edit views keep it shown.
                        If Me.Debtor_AddressLine2 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Town reads from the same Debtor_DebtorLK object as the other address fields, so all of them
    ''' become empty together when no debtor is loaded.
    ''' </summary>
    <VSEditor("tblContact", "Town", maxlength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.Town
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_Town", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("Town", "Town")
        End Get
    End Property

    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Town")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' Hidden in Summary view only when Town is empty or Nothing.
                        If Me.Debtor_Town = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "County", maxlength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.County
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_County", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("County", "County")
        End Get
    End Property

    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_County")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' Same Summary rule as the other address parts; no other field is
                        ' consulted.
                        If Me.Debtor_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The post code shares the 10-character limit given to Title.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", maxlength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.PostCode
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_PostCode", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End Get
    End Property

    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_PostCode")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' A post code made of spaces is not equal to "" and would still be shown
                        ' in Summary view.
                        If Me.Debtor_PostCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Email and FinanceEmail are separate columns with independent Summary checks, so either can
    ''' appear without the other.
    ''' </summary>
    <VSEditor("tblContact", "Email", maxlength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.Email
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_Email", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property Debtor_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Email")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' Only emptiness is tested; the address format is not checked here.
                        If Me.Debtor_Email = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same 100-character limit as Email, read from its own column on the lookup object.
    ''' </summary>
    <VSEditor("tblContact", "FinanceEmail", maxlength:=100)>
    Public ReadOnly Property Debtor_FinanceEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FinanceEmail Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.FinanceEmail
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_FinanceEmail", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
        End Get
    End Property

    Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_FinanceEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        If Me.Debtor_FinanceEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mobile and land-line numbers both use a length of 20.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", maxlength:=20)>
    Public ReadOnly Property Debtor_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.Mobile1
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_Mobile1", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_Mobile1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' Summary view hides an empty mobile number independently of the land
                        ' line.
                        If Me.Debtor_Mobile1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "LandLine1", maxlength:=20)>
    Public ReadOnly Property Debtor_LandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            Return LKObj?.LandLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Label As String
        Get
            Dim LabelDssc As String = ""
            If UserGetLabelDsc("Debtor_LandLine1", LabelDssc) Then Return LabelDssc
            Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
        End Get
    End Property

    Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LandLine1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' Hidden in Summary view when no land line is stored or no debtor is
                        ' loaded.
                        If Me.Debtor_LandLine1 = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives no length for this Guid column, and the property type is nullable, so
    ''' absence is Nothing rather than an empty string.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Debtor_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode Guid is not Nothing, so the Summary check below shows the field
                ' in the designer.
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            ' Because the member is a nullable Guid, the null-conditional access returns Nothing
            ' when no debtor is loaded.
            Return LKObj?.ZendevioContactID
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Debtor_ZendevioContactID", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End Get
    End Property

    Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ZendevioContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = enViewMode.Summary Then
                        ' This field tests Is Nothing rather than comparing with "", so Summary
                        ' view hides it only when the value is absent or no debtor is loaded.
                        If Me.Debtor_ZendevioContactID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim LKObj = Me.Debtor_DebtorLK
            ' Like Debtor_Individual, a missing debtor reads as False, indistinguishable from
            ' communication that is not blocked.
            Return If(LKObj Is Nothing, False, LKObj.BlockAllCommunication)
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Debtor_BlockAllCommunication", LabelDsc) Then Return LabelDsc
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
        Get
            ' When no user rule applies, the flag is shown in every view mode, including Summary,
            ' even when it is False.
            Select Case UserCodeCheckVisibility("Debtor_BlockAllCommunication")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim State As enViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only a label is exposed for Archive here. Its text follows the same order: a user override
    ''' first, then XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Debtor_Archive_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Debtor_Archive", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

End Class
