Option Strict Off
Option Explicit On
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each field here follows the same pattern: a value property read from HireID_HireLK, a
    ''' _Label, a _Visible and, for amounts, a _Formatted. Every value is re-read on each call. With
    ''' no hire record, a value yields Nothing, False or 0D depending on its type.
    ''' </summary>
    <VSEditor("tblHire", "Term1InvoiceLineID")>
    Public ReadOnly Property HireID_Term1InvoiceLineID As Guid?
        Get
            ' In design mode the getter returns a fixed value and never reads HireID_HireLK, so
            ' nothing here depends on a loaded hire record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The null-conditional gives Nothing instead of throwing when HireID_HireLK is
            ' Nothing.
            Return HireID_HireLK?.Term1InvoiceLineID
        End Get
    End Property

    ReadOnly Property HireID_Term1InvoiceLineID_Label As String
        Get
            ' The return value starts as an empty string. A True result from UserGetLabelDsc keeps
            ' whatever that call left here; False replaces it with the XperiosLanguage string for
            ' key "Term1InvoiceLineID".
            HireID_Term1InvoiceLineID_Label = ""

            ' The override key includes the "HireID_" prefix, but the language key below does not.
            ' Changing either key changes which label is found.
            If UserGetLabelDsc("HireID_Term1InvoiceLineID", HireID_Term1InvoiceLineID_Label) = False Then
                HireID_Term1InvoiceLineID_Label = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1Invoice Line ID")
            End If
        End Get
    End Property
    ReadOnly Property HireID_Term1InvoiceLineID_Visible As Boolean
        Get
            ' Rule order: an explicit DoNotShow or AlwaysShow from UserCodeCheckVisibility wins
            ' over the value-based default below. Nothing is cached, so each read asks again and
            ' re-reads the value.
            Dim visibility = UserCodeCheckVisibility("HireID_Term1InvoiceLineID")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Only read mode applies the emptiness check. Every other view mode shows the
                    ' field whatever the value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Nothing here means either no hire record or no term 1 invoice line. In
                        ' read mode both cases hide the field; other view modes show it even when
                        ' empty.
                        If Me.HireID_Term1InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any value of the enum other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term2InvoiceLineID")>
    Public ReadOnly Property HireID_Term2InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Term2InvoiceLineID
        End Get
    End Property

    ReadOnly Property HireID_Term2InvoiceLineID_Label As String
        Get
            HireID_Term2InvoiceLineID_Label = ""

            If UserGetLabelDsc("HireID_Term2InvoiceLineID", HireID_Term2InvoiceLineID_Label) = False Then
                HireID_Term2InvoiceLineID_Label = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2Invoice Line ID")
            End If
        End Get
    End Property
    ReadOnly Property HireID_Term2InvoiceLineID_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_Term2InvoiceLineID")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' As for term 1: no hire record or no term 2 line hides the field in read
                        ' mode.
                        If Me.HireID_Term2InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term3InvoiceLineID")>
    Public ReadOnly Property HireID_Term3InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Term3InvoiceLineID
        End Get
    End Property

    ReadOnly Property HireID_Term3InvoiceLineID_Label As String
        Get
            HireID_Term3InvoiceLineID_Label = ""

            If UserGetLabelDsc("HireID_Term3InvoiceLineID", HireID_Term3InvoiceLineID_Label) = False Then
                HireID_Term3InvoiceLineID_Label = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3Invoice Line ID")
            End If
        End Get
    End Property
    ReadOnly Property HireID_Term3InvoiceLineID_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_Term3InvoiceLineID")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' No hire record or no term 3 line hides the field in read mode.
                        If Me.HireID_Term3InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term4InvoiceLineID")>
    Public ReadOnly Property HireID_Term4InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Term4InvoiceLineID
        End Get
    End Property

    ReadOnly Property HireID_Term4InvoiceLineID_Label As String
        Get
            HireID_Term4InvoiceLineID_Label = ""

            If UserGetLabelDsc("HireID_Term4InvoiceLineID", HireID_Term4InvoiceLineID_Label) = False Then
                HireID_Term4InvoiceLineID_Label = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4Invoice Line ID")
            End If
        End Get
    End Property
    ReadOnly Property HireID_Term4InvoiceLineID_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_Term4InvoiceLineID")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' No hire record or no term 4 line hides the field in read mode.
                        If Me.HireID_Term4InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term5InvoiceLineID")>
    Public ReadOnly Property HireID_Term5InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Term5InvoiceLineID
        End Get
    End Property

    ReadOnly Property HireID_Term5InvoiceLineID_Label As String
        Get
            HireID_Term5InvoiceLineID_Label = ""

            If UserGetLabelDsc("HireID_Term5InvoiceLineID", HireID_Term5InvoiceLineID_Label) = False Then
                HireID_Term5InvoiceLineID_Label = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5Invoice Line ID")
            End If
        End Get
    End Property
    ReadOnly Property HireID_Term5InvoiceLineID_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_Term5InvoiceLineID")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' No hire record or no term 5 line hides the field in read mode.
                        If Me.HireID_Term5InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Term6InvoiceLineID")>
    Public ReadOnly Property HireID_Term6InvoiceLineID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return HireID_HireLK?.Term6InvoiceLineID
        End Get
    End Property

    ReadOnly Property HireID_Term6InvoiceLineID_Label As String
        Get
            HireID_Term6InvoiceLineID_Label = ""

            If UserGetLabelDsc("HireID_Term6InvoiceLineID", HireID_Term6InvoiceLineID_Label) = False Then
                HireID_Term6InvoiceLineID_Label = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6Invoice Line ID")
            End If
        End Get
    End Property
    ReadOnly Property HireID_Term6InvoiceLineID_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_Term6InvoiceLineID")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' No hire record or no term 6 line hides the field in read mode.
                        If Me.HireID_Term6InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryOffered")>
    Public ReadOnly Property HireID_DeliveryOffered As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' With no hire record this reads as False, the same as delivery not being offered.
            Return If(HireID_HireLK?.DeliveryOffered, False)
        End Get
    End Property

    ReadOnly Property HireID_DeliveryOffered_Label As String
        Get
            HireID_DeliveryOffered_Label = ""

            If UserGetLabelDsc("HireID_DeliveryOffered", HireID_DeliveryOffered_Label) = False Then
                HireID_DeliveryOffered_Label = XperiosLanguage.GetLanguageString("DeliveryOffered", "Delivery Offered")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DeliveryOffered_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DeliveryOffered")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Both branches return True, so under UseDefault this flag is shown in
                        ' every view mode, whatever its value.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryRequired")>
    Public ReadOnly Property HireID_DeliveryRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' With no hire record this reads as False, the same as delivery not being required.
            Return If(HireID_HireLK?.DeliveryRequired, False)
        End Get
    End Property

    ReadOnly Property HireID_DeliveryRequired_Label As String
        Get
            HireID_DeliveryRequired_Label = ""

            If UserGetLabelDsc("HireID_DeliveryRequired", HireID_DeliveryRequired_Label) = False Then
                HireID_DeliveryRequired_Label = XperiosLanguage.GetLanguageString("DeliveryRequired", "Delivery Required")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DeliveryRequired_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DeliveryRequired")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' As with DeliveryOffered, UseDefault shows this flag in every view mode.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryAmt")>
    Public ReadOnly Property HireID_DeliveryAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode the amount is 1. That passes the read-mode zero check, so the
                ' field and its formatted text stay visible.
                Return 1D
            End If
            ' If() turns a missing hire record into 0D, so this property never returns Nothing and
            ' the formatter always has a number.
            Return If(HireID_HireLK?.DeliveryAmt, 0D)
        End Get
    End Property

    ReadOnly Property HireID_DeliveryAmt_Formatted As String
        Get
            ' The return value starts as an empty string. If UserGetFormattedValue returns True,
            ' the getter returns whatever that call left here; if it returns False, the currency
            ' text below replaces it.
            HireID_DeliveryAmt_Formatted = ""

            If UserGetFormattedValue("HireID_DeliveryAmt", HireID_DeliveryAmt_Formatted) = False Then
                ' {0:c} formats with the current culture's currency. For example, 12.5 under en-GB
                ' gives "£12.50", and a missing hire record gives "£0.00".
                HireID_DeliveryAmt_Formatted = String.Format("{0:c}", HireID_DeliveryAmt)
            End If
        End Get
    End Property

    ReadOnly Property HireID_DeliveryAmt_Label As String
        Get
            HireID_DeliveryAmt_Label = ""

            If UserGetLabelDsc("HireID_DeliveryAmt", HireID_DeliveryAmt_Label) = False Then
                HireID_DeliveryAmt_Label = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DeliveryAmt_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DeliveryAmt")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A missing hire record also reads as 0D. In read mode a real zero
                        ' delivery amount and no hire record at all therefore look the same, and
                        ' both hide the field.
                        If Me.HireID_DeliveryAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryVATValue")>
    Public ReadOnly Property HireID_DeliveryVATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' A design-mode value of 1 keeps the read-mode zero check from hiding the field.
                Return 1D
            End If
            Return If(HireID_HireLK?.DeliveryVATValue, 0D)
        End Get
    End Property

    ReadOnly Property HireID_DeliveryVATValue_Formatted As String
        Get
            ' Same override-then-currency order as the delivery amount, keyed by
            ' "HireID_DeliveryVATValue".
            HireID_DeliveryVATValue_Formatted = ""

            If UserGetFormattedValue("HireID_DeliveryVATValue", HireID_DeliveryVATValue_Formatted) = False Then
                HireID_DeliveryVATValue_Formatted = String.Format("{0:c}", HireID_DeliveryVATValue)
            End If
        End Get
    End Property

    ReadOnly Property HireID_DeliveryVATValue_Label As String
        Get
            HireID_DeliveryVATValue_Label = ""

            If UserGetLabelDsc("HireID_DeliveryVATValue", HireID_DeliveryVATValue_Label) = False Then
                HireID_DeliveryVATValue_Label = XperiosLanguage.GetLanguageString("DeliveryVATValue", "Delivery VATValue")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DeliveryVATValue_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DeliveryVATValue")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A zero VAT value and a missing hire record both read as 0D here, so both
                        ' hide the field in read mode.
                        If Me.HireID_DeliveryVATValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DepositAmt")>
    Public ReadOnly Property HireID_DepositAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' A design-mode value of 1 keeps the read-mode zero check from hiding the field.
                Return 1D
            End If
            Return If(HireID_HireLK?.DepositAmt, 0D)
        End Get
    End Property

    ReadOnly Property HireID_DepositAmt_Formatted As String
        Get
            ' Same override-then-currency order, keyed by "HireID_DepositAmt". A missing hire
            ' record formats as zero in the current currency.
            HireID_DepositAmt_Formatted = ""

            If UserGetFormattedValue("HireID_DepositAmt", HireID_DepositAmt_Formatted) = False Then
                HireID_DepositAmt_Formatted = String.Format("{0:c}", HireID_DepositAmt)
            End If
        End Get
    End Property

    ReadOnly Property HireID_DepositAmt_Label As String
        Get
            HireID_DepositAmt_Label = ""

            If UserGetLabelDsc("HireID_DepositAmt", HireID_DepositAmt_Label) = False Then
                HireID_DepositAmt_Label = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DepositAmt_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DepositAmt")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A zero deposit hides the field in read mode, the same as having no hire
                        ' record.
                        If Me.HireID_DepositAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            ' Returns Nothing when there is no hire record. The visibility check below treats that
            ' the same as an empty name.
            Return HireID_HireLK?.FirstName
        End Get
    End Property

    ReadOnly Property HireID_FirstName_Label As String
        Get
            HireID_FirstName_Label = ""

            If UserGetLabelDsc("HireID_FirstName", HireID_FirstName_Label) = False Then
                HireID_FirstName_Label = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
        End Get
    End Property
    ReadOnly Property HireID_FirstName_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_FirstName")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In VB, comparing a string with "" is also true when the string is
                        ' Nothing. So a missing hire record and an empty first name both hide this
                        ' field in read mode.
                        If Me.HireID_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property HireID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If
            Return HireID_HireLK?.LastName
        End Get
    End Property

    ReadOnly Property HireID_LastName_Label As String
        Get
            HireID_LastName_Label = ""

            If UserGetLabelDsc("HireID_LastName", HireID_LastName_Label) = False Then
                HireID_LastName_Label = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
        End Get
    End Property
    ReadOnly Property HireID_LastName_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_LastName")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Nothing and "" count as equal here too, so no hire record and a blank
                        ' last name hide the field alike.
                        If Me.HireID_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property HireID_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Unlike the other flags, this one stays Boolean? and gives Nothing when there is no
            ' hire record. Callers see three states here, not two.
            Return HireID_HireLK?.BlockAllCommunication
        End Get
    End Property

    ReadOnly Property HireID_BlockAllCommunication_Label As String
        Get
            HireID_BlockAllCommunication_Label = ""

            If UserGetLabelDsc("HireID_BlockAllCommunication", HireID_BlockAllCommunication_Label) = False Then
                HireID_BlockAllCommunication_Label = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
        End Get
    End Property
    ReadOnly Property HireID_BlockAllCommunication_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_BlockAllCommunication")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Both branches return True, and the value is never checked, so a Nothing
                        ' value is still shown.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property HireID_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing hire record reads as False, the same as a stored False, so the two can't
            ' be told apart from this property.
            Return If(HireID_HireLK?.Individual, False)
        End Get
    End Property

    ReadOnly Property HireID_Individual_Label As String
        Get
            HireID_Individual_Label = ""

            If UserGetLabelDsc("HireID_Individual", HireID_Individual_Label) = False Then
                HireID_Individual_Label = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
        End Get
    End Property
    ReadOnly Property HireID_Individual_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_Individual")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' UseDefault shows this flag in every view mode, whatever its value.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorFirstName As String
        Get
            ' In design mode this returns the same text as HireID_FirstName.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If
            Return HireID_HireLK?.DebtorFirstName
        End Get
    End Property

    ReadOnly Property HireID_DebtorFirstName_Label As String
        Get
            HireID_DebtorFirstName_Label = ""

            If UserGetLabelDsc("HireID_DebtorFirstName", HireID_DebtorFirstName_Label) = False Then
                HireID_DebtorFirstName_Label = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DebtorFirstName_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DebtorFirstName")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A debtor first name that is Nothing or empty hides the field in read
                        ' mode. Either case can come from the hire record being missing.
                        If Me.HireID_DebtorFirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public ReadOnly Property HireID_DebtorLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode this returns the same text as HireID_LastName.
                Return "(LastName Value)"
            End If
            Return HireID_HireLK?.DebtorLastName
        End Get
    End Property

    ReadOnly Property HireID_DebtorLastName_Label As String
        Get
            HireID_DebtorLastName_Label = ""

            If UserGetLabelDsc("HireID_DebtorLastName", HireID_DebtorLastName_Label) = False Then
                HireID_DebtorLastName_Label = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DebtorLastName_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DebtorLastName")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The same Nothing-or-empty rule as the debtor first name applies to the
                        ' debtor last name.
                        If Me.HireID_DebtorLastName = "" Then Return False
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
    ''' MaxLength here is 100, against 30 on the other name fields.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property HireID_DebtorContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If
            Return HireID_HireLK?.DebtorContactName
        End Get
    End Property

    ReadOnly Property HireID_DebtorContactName_Label As String
        Get
            HireID_DebtorContactName_Label = ""

            If UserGetLabelDsc("HireID_DebtorContactName", HireID_DebtorContactName_Label) = False Then
                HireID_DebtorContactName_Label = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
        End Get
    End Property

End Class
