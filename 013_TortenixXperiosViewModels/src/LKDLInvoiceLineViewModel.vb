' Presents one invoice-line model to the user interface as read-only values, each field paired
' with a label, a visibility flag and, for amounts, a formatted text. Every value getter reads
' from the model held in the inherited LKBaseModel slot. Each getter returns a fixed placeholder
' when Bootstrapper.IsDesignMode is set or no model is held. Labels, visibility and formatting
' first ask an inherited user hook (UserGetLabelDsc, UserCodeCheckVisibility,
' UserGetFormattedValue) and use the built-in rule only when the hook supplies nothing. The model
' arrives through the LKDLInvoiceLineModel setter, or through Current, EnsureItemLoadedAsync and
' LoadAsync, which fetch it with DLInvoiceLineProxy; any getter called before that sees the
' placeholders.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Builds on LKLedgerTransactionViewModel, whose LKBaseModel holds the model and whose user hooks
''' drive every _Label, _Visible and _Formatted property here. ILKDLInvoiceLineViewModel is met by
''' the typed model property and the plain value properties. The label, visibility and formatted
''' members carry no Implements clause, so they are reached through this class only.
''' </summary>
Public Class LKDLInvoiceLineViewModel
    Inherits ViewModels.LKLedgerTransactionViewModel
    Implements ILKDLInvoiceLineViewModel

    ''' <summary>
    ''' The instance starts with no model, so every value getter returns its placeholder until a
    ''' model is assigned directly, or by EnsureItemLoadedAsync or LoadAsync.
    ''' </summary>
    Public Sub New()
        'nothing to do
    End Sub


    ''' <summary>
    ''' Typed view of the inherited LKBaseModel. Writing it replaces the held model and raises one
    ''' change notice under this property's name; this setter itself raises nothing for derived
    ''' values such as Cost or Reference.
    ''' </summary>
    Public Property LKDLInvoiceLineModel As LKDLInvoiceLineModel Implements ILKDLInvoiceLineViewModel.LKDLInvoiceLineModel
        Get
            ' Hands back whatever the base slot holds; the value getters below test this result
            ' for Nothing before reading any field from it.
            Return Me.LKBaseModel
        End Get
        Set(value As LKDLInvoiceLineModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKDLInvoiceLineModel")
        End Set
    End Property

    ''' <summary>
    ''' Design mode and a missing model both yield the all-zero GUID, parsed from text on each read;
    ''' otherwise the model's own ID is returned. LoadAsync uses this property as its lookup key, so
    ''' it reads the ID of the model currently held.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.ID
        End Get
    End Property


#Region "Controls"
    'Control: TransLineID was declared

    Public ReadOnly Property TransLineID_Label As String
        Get

            ' Label rule shared by every _Label property: UserGetLabelDsc is asked with the field
            ' key. When it answers False, XperiosLanguage.GetLanguageString receives the same key
            ' plus an English default text. When it answers True, userDefined is returned as the
            ' call left it.
            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("TransLineID", userDefined) Then
                Return XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property TransLineID_Visible As Boolean
        Get
            ' Visibility rule shared by every _Visible property: Hide and Show from
            ' UserCodeCheckVisibility decide outright, Notspecified falls to the field's own test,
            ' and any other value the hook returns hides the control. Here the own test is simply
            ' True, so TransLineID shows unless the hook says Hide or returns an unlisted value.
            Select Case Me.UserCodeCheckVisibility("TransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: TransLineNo was declared

    Public ReadOnly Property TransLineNo As Integer Implements ILKDLInvoiceLineViewModel.TransLineNo
        Get
            ' Design mode and a missing model both give 1, so a previewed or not-yet-loaded form
            ' reports line number 1, and TransLineNo_Visible stays True in those states.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.TransLineNo
        End Get
    End Property

    Public ReadOnly Property TransLineNo_Label As String
        Get

            Dim userDefined As String = ""
            ' The default text spaces out the words of the key, but only the key "TransLineNo" is
            ' passed to the hook and to the language lookup, so a user label or translation must
            ' be stored under the key.
            If Not Me.UserGetLabelDsc("TransLineNo", userDefined) Then
                Return XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property TransLineNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, a line number of 0 hides the control. For example,
                    ' TransLineNo 0 gives False, TransLineNo 3 gives True, and an unloaded model
                    ' reads as 1 and so gives True.
                    If Me.TransLineNo = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: VATCode was declared

    Public ReadOnly Property VATCode As Guid Implements ILKDLInvoiceLineViewModel.VATCode
        Get
            ' A non-nullable GUID: design mode and a missing model give the all-zero GUID, and a
            ' loaded model's VATCode is passed through unchanged.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.VATCode
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("VATCode", userDefined) Then
                ' Here the default text equals the key, so an untranslated caption reads "VATCode"
                ' with no space, unlike the spaced defaults of most other fields.
                Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VATCode has no value test, so with no user setting the control shows for any
                    ' code, including the all-zero GUID returned before loading.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: VATRate was declared

    Public ReadOnly Property VATRate As Decimal Implements ILKDLInvoiceLineViewModel.VATRate
        Get
            ' A placeholder rate of 1 in design mode or with no model, which keeps VATRate_Visible
            ' True in those states.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.VATRate
        End Get
    End Property

    Public ReadOnly Property VATRate_Formatted As String
        Get
            Dim userDefined As String = ""
            ' Formatting rule shared by every _Formatted property: UserGetFormattedValue gets the
            ' first say, and its text is returned whenever it answers True.
            If Not Me.UserGetFormattedValue("VATRate", userDefined) Then
                ' Unlike the money fields, the rate uses the plain "{0}" pattern, not currency. A
                ' Decimal 17.5 gives "17.5", and 20.00 keeps its scale as "20.00", both written
                ' with the current culture's decimal separator.
                Return String.Format("{0}", VATRate)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("VATRate", userDefined) Then
                Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero rate hides the control when no user setting applies. A rate of 17.5,
                    ' or the placeholder 1 before loading, shows it.
                    If Me.VATRate = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Cost was declared

    Public ReadOnly Property Cost As Decimal Implements ILKDLInvoiceLineViewModel.Cost
        Get
            ' The cost passes straight through from the model. The placeholder 1 makes
            ' Cost_Formatted show one currency unit in design mode or before loading.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Cost
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("Cost", userDefined) Then
                ' "{0:c}" renders with the current culture's currency symbol and decimal count.
                ' For example, 12.5 under a culture with two currency decimals becomes 12.50 with
                ' that culture's symbol, and a negative cost follows the culture's negative
                ' currency pattern.
                Return String.Format("{0:c}", Cost)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Cost", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero cost hides the control when no user setting applies, and any non-zero
                    ' cost, negative included, shows it. For example, Cost -4.00 gives True.
                    If Me.Cost = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Subsidy was declared

    Public ReadOnly Property Subsidy As Guid? Implements ILKDLInvoiceLineViewModel.Subsidy
        Get
            ' Nullable link: design mode and a missing model give the all-zero GUID, which is a
            ' value rather than Nothing. A loaded model gives its own Subsidy when it has one, and
            ' Nothing when it does not. So Subsidy_Visible under Notspecified is True before
            ' loading and depends on the link only after loading.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reached only after the line above has returned for a missing model, so this test
            ' always holds here, and HasValue alone chooses between the model's GUID and Nothing.
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.Subsidy.HasValue Then Return LKDLInvoiceLineModel.Subsidy
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Subsidy_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Subsidy", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing hides the control. A loaded line with no subsidy link gives False; a
                    ' linked line, or an unloaded model returning the all-zero GUID, gives True.
                    If Me.Subsidy Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: SubsidyAmt was declared

    Public ReadOnly Property SubsidyAmt As Decimal Implements ILKDLInvoiceLineViewModel.SubsidyAmt
        Get
            ' The subsidy amount passes through as stored, with placeholder 1 before loading. Its
            ' visibility is tested on the amount alone, independent of whether Subsidy holds a
            ' link.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.SubsidyAmt
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("SubsidyAmt", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format. For
                ' example, a stored 0 still formats as zero currency even though
                ' SubsidyAmt_Visible would hide it.
                Return String.Format("{0:c}", SubsidyAmt)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("SubsidyAmt", userDefined) Then
                Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property SubsidyAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero subsidy amount hides the control with no user setting. For example,
                    ' SubsidyAmt 25 gives True and SubsidyAmt 0 gives False, whatever Subsidy
                    ' holds.
                    If Me.SubsidyAmt = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: SubsidyTransLineID was declared

    Public ReadOnly Property SubsidyTransLineID As Guid? Implements ILKDLInvoiceLineViewModel.SubsidyTransLineID
        Get
            ' Same three-way result as Subsidy: the all-zero GUID in design mode or with no model,
            ' the model's linked line ID when present, and Nothing otherwise.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.SubsidyTransLineID.HasValue Then Return LKDLInvoiceLineModel.SubsidyTransLineID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("SubsidyTransLineID", userDefined) Then
                Return XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property SubsidyTransLineID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden only when a loaded model has no linked subsidy line and the hook
                    ' leaves the choice open. Before loading, the all-zero GUID makes it show.
                    If Me.SubsidyTransLineID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Bursary1 was declared

    Public ReadOnly Property Bursary1 As Guid? Implements ILKDLInvoiceLineViewModel.Bursary1
        Get
            ' Same three-way result as Subsidy: the all-zero GUID before loading or in design
            ' mode, the model's Bursary1 when it has a value, and Nothing when it has none.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.Bursary1.HasValue Then Return LKDLInvoiceLineModel.Bursary1
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Bursary1", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing Bursary1 on a loaded model hides the control with no user setting.
                    ' Bursary1Amt_Visible tests its amount separately, so the amount can show
                    ' while the link is hidden.
                    If Me.Bursary1 Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Bursary2 was declared

    Public ReadOnly Property Bursary2 As Guid? Implements ILKDLInvoiceLineViewModel.Bursary2
        Get
            ' Same three-way result as Bursary1, read from the model's Bursary2 field.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.Bursary2.HasValue Then Return LKDLInvoiceLineModel.Bursary2
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Bursary2", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing hides; any GUID, including the pre-load all-zero one, shows when the
                    ' hook returns Notspecified.
                    If Me.Bursary2 Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Bursary1Amt was declared

    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKDLInvoiceLineViewModel.Bursary1Amt
        Get
            ' Passes the model's first bursary amount through, with placeholder 1 in design mode
            ' or before loading.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("Bursary1Amt", userDefined) Then
                ' Currency text in the current culture unless UserGetFormattedValue answers True
                ' for "Bursary1Amt".
                Return String.Format("{0:c}", Bursary1Amt)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Bursary1Amt", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero amount hides the control with no user setting. For example,
                    ' Bursary1Amt 0.00 gives False and 10.00 gives True.
                    If Me.Bursary1Amt = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Bursary2Amt was declared

    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKDLInvoiceLineViewModel.Bursary2Amt
        Get
            ' Passes the model's second bursary amount through, with placeholder 1 in design mode
            ' or before loading.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("Bursary2Amt", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "Bursary2Amt".
                Return String.Format("{0:c}", Bursary2Amt)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Bursary2Amt", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero amount hides the control when the hook returns Notspecified, and any
                    ' other amount shows it.
                    If Me.Bursary2Amt = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Remission was declared

    Public ReadOnly Property Remission As Guid? Implements ILKDLInvoiceLineViewModel.Remission
        Get
            ' Same three-way result as the other nullable links: the all-zero GUID before loading
            ' or in design mode, the model's Remission when set, and Nothing otherwise.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.Remission.HasValue Then Return LKDLInvoiceLineModel.Remission
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Remission_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Remission", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Remission", "Remission")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Remission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded line without a remission link returns Nothing here and so hides the
                    ' control when no user setting applies.
                    If Me.Remission Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: RemissionAmt was declared

    Public ReadOnly Property RemissionAmt As Decimal Implements ILKDLInvoiceLineViewModel.RemissionAmt
        Get
            ' Passes the model's remission amount through, with placeholder 1 in design mode or
            ' before loading.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.RemissionAmt
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("RemissionAmt", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "RemissionAmt".
                Return String.Format("{0:c}", RemissionAmt)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("RemissionAmt", userDefined) Then
                Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property RemissionAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero remission amount hides the control with no user setting, independent
                    ' of whether Remission holds a link.
                    If Me.RemissionAmt = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: DiscountCodeID was declared

    Public ReadOnly Property DiscountCodeID As Guid? Implements ILKDLInvoiceLineViewModel.DiscountCodeID
        Get
            ' Same three-way result as the other nullable links, read from the model's
            ' DiscountCodeID.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.DiscountCodeID.HasValue Then Return LKDLInvoiceLineModel.DiscountCodeID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID", userDefined) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing hides the control with no user setting. A discount code link, or the
                    ' pre-load all-zero GUID, shows it.
                    If Me.DiscountCodeID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: DiscountCodeAmt was declared

    Public ReadOnly Property DiscountCodeAmt As Decimal Implements ILKDLInvoiceLineViewModel.DiscountCodeAmt
        Get
            ' Passes the discount-code amount through, with placeholder 1 in design mode or before
            ' loading.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("DiscountCodeAmt", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "DiscountCodeAmt".
                Return String.Format("{0:c}", DiscountCodeAmt)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeAmt", userDefined) Then
                Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero amount hides the control with no user setting. For example,
                    ' DiscountCodeAmt 5 gives True even when DiscountCodeID is Nothing.
                    If Me.DiscountCodeAmt = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: DiscountDsc was declared

    Public ReadOnly Property DiscountDsc As String Implements ILKDLInvoiceLineViewModel.DiscountDsc
        Get
            ' Design mode and a missing model give the bracketed placeholder text, so the field
            ' shows in a previewed form. A loaded model's text passes through as stored, Nothing
            ' included.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            If LKDLInvoiceLineModel Is Nothing Then Return "(DiscountDsc Value)"
            Return LKDLInvoiceLineModel.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("DiscountDsc", userDefined) Then
                ' The default caption here is "Discount", the same text Discount_Label uses by
                ' default, so the two controls share a caption unless the hook or a translation
                ' keyed by "DiscountDsc" tells them apart.
                Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's string "=" treats Nothing as equal to "". So a loaded line
                    ' whose description is Nothing, or empty, hides the control with no user
                    ' setting, while any non-empty description shows it.
                    If Me.DiscountDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: SiblingDiscount was declared

    Public ReadOnly Property SiblingDiscount As Decimal Implements ILKDLInvoiceLineViewModel.SiblingDiscount
        Get
            ' Passes the sibling discount amount through as a Decimal, with placeholder 1 before
            ' loading. The discount's type and rate are exposed separately by SiblingDiscountType
            ' and SiblingDiscountValue near the end of the class.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("SiblingDiscount", userDefined) Then
                ' Shown as currency, not as a rate, unless the hook supplies a format for
                ' "SiblingDiscount".
                Return String.Format("{0:c}", SiblingDiscount)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("SiblingDiscount", userDefined) Then
                Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property SiblingDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero sibling discount hides the control when the hook returns
                    ' Notspecified.
                    If Me.SiblingDiscount = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: MultiDiscount was declared

    Public ReadOnly Property MultiDiscount As Decimal Implements ILKDLInvoiceLineViewModel.MultiDiscount
        Get
            ' Passes the multi discount amount through as a Decimal, with placeholder 1 before
            ' loading. Its type and rate are read by MultiDiscountType and MultiDiscountValue.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("MultiDiscount", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "MultiDiscount".
                Return String.Format("{0:c}", MultiDiscount)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("MultiDiscount", userDefined) Then
                Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property MultiDiscount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero multi discount hides the control with no user setting, and any
                    ' non-zero amount shows it.
                    If Me.MultiDiscount = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Discount was declared

    Public ReadOnly Property Discount As Decimal Implements ILKDLInvoiceLineViewModel.Discount
        Get
            ' Passes the model's Discount amount through, with placeholder 1 before loading. This
            ' amount is read from its own model field and is not summed here from the sibling,
            ' multi or code discounts.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.Discount
        End Get
    End Property

    Public ReadOnly Property Discount_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("Discount", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "Discount".
                Return String.Format("{0:c}", Discount)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property Discount_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Discount", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Discount", "Discount")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero discount hides the control with no user setting. For example,
                    ' Discount 0 gives False even when SiblingDiscount is non-zero, because each
                    ' control tests only its own value.
                    If Me.Discount = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: DeliveryCharge was declared

    Public ReadOnly Property DeliveryCharge As Decimal Implements ILKDLInvoiceLineViewModel.DeliveryCharge
        Get
            ' Passes the delivery charge through, with placeholder 1 in design mode or before
            ' loading.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.DeliveryCharge
        End Get
    End Property

    Public ReadOnly Property DeliveryCharge_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("DeliveryCharge", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "DeliveryCharge".
                Return String.Format("{0:c}", DeliveryCharge)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property DeliveryCharge_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("DeliveryCharge", userDefined) Then
                Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property DeliveryCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero delivery charge hides the control when no user setting applies.
                    If Me.DeliveryCharge = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: GoodsValue was declared

    Public ReadOnly Property GoodsValue As Decimal Implements ILKDLInvoiceLineViewModel.GoodsValue
        Get
            ' Passes the goods value through as stored; this class does not derive it from Cost,
            ' the discounts or the VAT rate.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.GoodsValue
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("GoodsValue", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "GoodsValue".
                Return String.Format("{0:c}", GoodsValue)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("GoodsValue", userDefined) Then
                Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero goods value hides the control with no user setting. The placeholder 1
                    ' keeps it visible before loading.
                    If Me.GoodsValue = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: VATValue was declared

    Public ReadOnly Property VATValue As Decimal Implements ILKDLInvoiceLineViewModel.VATValue
        Get
            ' Passes the stored VAT value through; it is not computed here from GoodsValue and
            ' VATRate. For example, a model holding VATValue 3.50 shows 3.50 whatever the rate
            ' reads.
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.VATValue
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("VATValue", userDefined) Then
                ' Currency text in the current culture unless the hook supplies a format for
                ' "VATValue", in contrast to VATRate, which is formatted without currency.
                Return String.Format("{0:c}", VATValue)
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("VATValue", userDefined) Then
                Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero VAT value hides the control with no user setting. A line with VATRate
                    ' 20 but VATValue 0 hides this field and shows the rate.
                    If Me.VATValue = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: LedgerCode was declared

    Public ReadOnly Property LedgerCode As Guid Implements ILKDLInvoiceLineViewModel.LedgerCode
        Get
            ' A non-nullable GUID: the all-zero GUID in design mode or before loading, and the
            ' model's LedgerCode otherwise.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.LedgerCode
        End Get
    End Property

    Public ReadOnly Property LedgerCode_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("LedgerCode", userDefined) Then
                Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' No value test, so with no user setting the ledger code always shows once the
                ' hook returns Notspecified.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: ServiceType was declared

    Public ReadOnly Property ServiceType As Guid Implements ILKDLInvoiceLineViewModel.ServiceType
        Get
            ' A non-nullable GUID: the all-zero GUID in design mode or before loading, and the
            ' model's ServiceType otherwise.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKDLInvoiceLineModel.ServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("ServiceType", userDefined) Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Shown whenever the hook returns Notspecified, whatever the service type value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: SourceType was declared

    Public ReadOnly Property SourceType As Byte Implements ILKDLInvoiceLineViewModel.SourceType
        Get
            ' A Byte code. Design mode and a missing model give 0, which SourceType_Formatted
            ' turns into "Manual".
            If Bootstrapper.IsDesignMode Then Return 0
            If LKDLInvoiceLineModel Is Nothing Then Return 0
            Return LKDLInvoiceLineModel.SourceType
        End Get
    End Property

    Public ReadOnly Property SourceType_Formatted As String
        Get
            Dim userDefined As String = ""
            If Not Me.UserGetFormattedValue("SourceType", userDefined) Then
                ' Select Case matches by value, so the listed order (2 after 19, 3 to 6 at the
                ' end) has no effect. For example, 19 gives "Delivery Charge" and 2 gives "Group
                ' Membership". Codes without a case, such as 7 to 10, 14 or anything above 21,
                ' reach Case Else and give an empty string. A hook format replaces the whole
                ' table.
                Select Case Me.SourceType

                    Case 0 : Return "Manual"
                    Case 1 : Return "Tuition Charge"
                    Case 11 : Return "Audition"
                    Case 12 : Return "Event Charge"
                    Case 13 : Return "Study Charge"
                    Case 15 : Return "Exam Session Charge"
                    Case 16 : Return "Group Membership Extra"
                    Case 17 : Return "Event Extra"
                    Case 18 : Return "Exam Session Accompanist"
                    Case 19 : Return "Delivery Charge"
                    Case 2 : Return "Group Membership"
                    Case 20 : Return "Exam Certificate Cost"
                    Case 21 : Return "Resource Purchase"
                    Case 3 : Return "Hire Charge"
                    Case 4 : Return "School Contract"
                    Case 5 : Return "Tuition Subsidy"
                    Case 6 : Return "Hire Subsidy"
                    Case Else
                        Return ""
                End Select
            Else
                Return userDefined
            End If
        End Get
    End Property

    Public ReadOnly Property SourceType_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("SourceType", userDefined) Then
                Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property SourceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value test, so with no user setting the source type shows even for codes
                    ' that format to an empty string.
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property
    ''' <summary>
    ''' Each SourceType_*_Visible property governs one option of the source-type table under its own
    ''' hook key, such as "SourceType_Manual". None of them reads the current SourceType, so with no
    ''' user setting every option shows, and an option is hidden only when the hook answers Hide or
    ''' returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property SourceType_Manual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option for code 1 in SourceType_Formatted, governed by the key "SourceType_TuitionCharge".
    ''' </summary>
    Public ReadOnly Property SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option for code 11, "Audition", under its own hook key; it shows unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property SourceType_Audition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_EventCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_EventExtra_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option for code 18, "Exam Session Accompanist"; like its neighbours, it is decided only by
    ''' the hook and shows by default.
    ''' </summary>
    Public ReadOnly Property SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option for code 2, "Group Membership", which sits after the delivery charge here because
    ''' these properties follow the case order of SourceType_Formatted, not numeric order.
    ''' </summary>
    Public ReadOnly Property SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_ExamCertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_HireCharge_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The last of seventeen option properties, one per named case in SourceType_Formatted and in
    ''' the same order. Adding a code means adding a case there and, if it needs its own visibility
    ''' key, a property here.
    ''' </summary>
    Public ReadOnly Property SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'Control: SourceID was declared

    Public ReadOnly Property SourceID As Guid? Implements ILKDLInvoiceLineViewModel.SourceID
        Get
            ' Same three-way result as the other nullable links: the all-zero GUID before loading
            ' or in design mode, the model's SourceID when set, and Nothing otherwise.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.SourceID.HasValue Then Return LKDLInvoiceLineModel.SourceID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SourceID_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("SourceID", userDefined) Then
                Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property SourceID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded line with no source ID hides the control with no user setting. The
                    ' type in SourceType is shown independently.
                    If Me.SourceID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: ActivityRate was declared

    Public ReadOnly Property ActivityRate As Guid? Implements ILKDLInvoiceLineViewModel.ActivityRate
        Get
            ' Same three-way result as the other nullable links, read from the model's
            ' ActivityRate. Despite the name, this is a GUID link, not a number.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.ActivityRate.HasValue Then Return LKDLInvoiceLineModel.ActivityRate
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("ActivityRate", userDefined) Then
                Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing hides the control with no user setting, and any GUID shows it.
                    If Me.ActivityRate Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: PupilID was declared

    Public ReadOnly Property PupilID As Guid? Implements ILKDLInvoiceLineViewModel.PupilID
        Get
            ' Same three-way result as the other nullable links, read from the model's PupilID.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKDLInvoiceLineModel IsNot Nothing Then
                If LKDLInvoiceLineModel.PupilID.HasValue Then Return LKDLInvoiceLineModel.PupilID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("PupilID", userDefined) Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A loaded line with no pupil link hides the control when the hook leaves the
                    ' choice open.
                    If Me.PupilID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: Reference was declared

    Public ReadOnly Property Reference As String Implements ILKDLInvoiceLineViewModel.Reference
        Get
            ' Design mode and a missing model give a bracketed placeholder, so the field shows
            ' before loading. A loaded model's reference passes through as stored.
            If Bootstrapper.IsDesignMode Then Return "(Reference Value)"
            If LKDLInvoiceLineModel Is Nothing Then Return "(Reference Value)"
            Return LKDLInvoiceLineModel.Reference
        End Get
    End Property

    Public ReadOnly Property Reference_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("Reference", userDefined) Then
                Return XperiosLanguage.GetLanguageString("Reference", "Reference")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property Reference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's "=" treats Nothing as "", so a stored reference of Nothing or
                    ' empty hides the control with no user setting, and any non-empty reference
                    ' shows it.
                    If Me.Reference = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    'Control: CalculationDsc was declared

    Public ReadOnly Property CalculationDsc As String Implements ILKDLInvoiceLineViewModel.CalculationDsc
        Get
            ' Design mode and a missing model give a bracketed placeholder. A loaded model's
            ' calculation text passes through as stored.
            If Bootstrapper.IsDesignMode Then Return "(CalculationDsc Value)"
            If LKDLInvoiceLineModel Is Nothing Then Return "(CalculationDsc Value)"
            Return LKDLInvoiceLineModel.CalculationDsc
        End Get
    End Property

    Public ReadOnly Property CalculationDsc_Label As String
        Get

            Dim userDefined As String = ""
            If Not Me.UserGetLabelDsc("CalculationDsc", userDefined) Then
                ' The key is "CalculationDsc" but the default caption is "Calculation", so
                ' translations and user labels must use the key.
                Return XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            Else
                Return userDefined
            End If

        End Get
    End Property

    Public ReadOnly Property CalculationDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing calculation text hides the control with no user setting,
                    ' by the same string comparison rule as Reference.
                    If Me.CalculationDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region


    ''' <summary>
    ''' This value and the five after it have no label, visibility or formatted partner, and no
    ''' Implements clause. The type text is "" in design mode and before loading, unlike the
    ''' bracketed placeholders of Reference or DiscountDsc.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return ""
            If LKDLInvoiceLineModel Is Nothing Then Return ""
            Return LKDLInvoiceLineModel.SiblingDiscountType
        End Get
    End Property

    ''' <summary>
    ''' Typed Single, unlike the Decimal amounts above, with placeholder 1 in design mode or before
    ''' loading.
    ''' </summary>
    Public ReadOnly Property SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.SiblingDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' The multi discount's type text, "" before loading, paired with MultiDiscountValue the way
    ''' SiblingDiscountType pairs with SiblingDiscountValue.
    ''' </summary>
    Public ReadOnly Property MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return ""
            If LKDLInvoiceLineModel Is Nothing Then Return ""
            Return LKDLInvoiceLineModel.MultiDiscountType
        End Get
    End Property

    ''' <summary>
    ''' A Single like SiblingDiscountValue, with placeholder 1 before loading; no currency or rate
    ''' format is applied to it in this class.
    ''' </summary>
    Public ReadOnly Property MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.MultiDiscountValue
        End Get
    End Property

    ''' <summary>
    ''' Passes the model's unit charge through as a Decimal, with placeholder 1 before loading.
    ''' Nothing here multiplies it into Cost or GoodsValue.
    ''' </summary>
    Public ReadOnly Property UnitCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.UnitCharge
        End Get
    End Property

    ''' <summary>
    ''' Passes the model's paid value through, with placeholder 1 in design mode or before loading.
    ''' No formatted or visibility partner exists for it in this class.
    ''' </summary>
    Public ReadOnly Property PaidValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If LKDLInvoiceLineModel Is Nothing Then Return 1
            Return LKDLInvoiceLineModel.PaidValue
        End Get
    End Property

    ''' <summary>
    ''' The lookup of the given invoice line, read from the server; Nothing when no line is given
    ''' or the lookup fails.
    ''' </summary>
    Public Shared Async Function Current(ID As Guid?) As Task(Of LKDLInvoiceLineViewModel)
        ' A missing ID returns Nothing at once, without creating a view model or contacting the
        ' server.
        If ID.HasValue = False Then Return Nothing
        ' A new instance holds no model, so the call below always queries the server rather than
        ' reusing an earlier result.
        Dim LKViewModel As New LKDLInvoiceLineViewModel
        Dim crResult = Await LKViewModel.EnsureItemLoadedAsync(ID.Value)
        ' Only the Success flag is tested. The failure details in crResult are dropped, and the
        ' caller sees just Nothing.
        If Not crResult.Success Then Return Nothing
        Return LKViewModel
    End Function

    ''' <summary>
    ''' Reads from the server only when no model is held. If one is already set, even for a
    ''' different line, it returns a new ServerReplyContext without reading, and the ID argument
    ''' goes unused. LoadAsync is the method that reads regardless.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If Me.LKDLInvoiceLineModel Is Nothing Then
            Dim crResult = Await (New DLInvoiceLineProxy).DLInvoiceLineLookupItemAsync(ID)
            ' On a failed lookup the model stays as it was, and the proxy result is converted to a
            ' ServerReplyContext for the caller.
            If Not crResult.Success Then Return crResult.ToServerReplyContext
            ' Assigning through the property setter stores the model in LKBaseModel and raises the
            ' LKDLInvoiceLineModel change notice.
            Me.LKDLInvoiceLineModel = crResult.Model
        End If
        ' The reply returned both when a model was already held and when one has just been stored.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Reads the line it holds (its ID) again from the server, so its values are the stored ones
    ''' (TuitionApplicantViewModel.EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync); a failed
    ''' read keeps the model it has.
    ''' </summary>
    Public Async Function LoadAsync() As Task(Of ServerReplyContext)
        ' Unlike EnsureItemLoadedAsync, this reads even when a model is held. The key comes from
        ' the ID property rather than an argument, so it follows whichever model is currently set.
        Dim crResult = Await (New DLInvoiceLineProxy).DLInvoiceLineLookupItemAsync(Me.ID)
        If Not crResult.Success Then Return crResult.ToServerReplyContext
        ' Replacement goes through the setter, so the held model is swapped for the server's copy
        ' and the change notice is raised.
        Me.LKDLInvoiceLineModel = crResult.Model
        Return New ServerReplyContext
    End Function

End Class
