' Exposes a receipt record's fields to a data-bound view, adding a display label, tooltip and
' visibility flag for each field, and a checkbox-style toggle for some optional ones. Every value
' getter reads from ItemModel when a DLReceiptModel is loaded, otherwise from LKDLReceiptViewModel
' by property name, and returns fixed sample values in design mode. Every value setter acts only
' when ItemModel is present. It writes through ChangePropertyValue, raises notifications for the
' field and the derived properties that depend on it, flags the model, this view model and an
' attached parent collection as modified, and reports the previous value to PropertyModified.
' Labels and tooltips prefer user-defined text and fall back to the language table.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class DLReceiptViewModel
  Inherits ContactLedgerViewModel

#Region "I/O Properties"
  ''' <summary>
  ''' Rebuilt on every read from the enum's key/description pairs and sorted by description text, so
  ''' the list follows display text rather than numeric enum order.
  ''' </summary>
  Public ReadOnly Property ReceiptTypeEnums As IEnumerable(Of KeyValuePair(Of DLReceiptModel.ReceiptTypeEnum, String))
    Get
      Return CoreFunctions.GetEnumList(Of DLReceiptModel.ReceiptTypeEnum)().OrderBy(Function(x) x.Value)
    End Get
  End Property

  ''' <summary>
  ''' Matches ReceiptType against the sorted list; when ReceiptType has no value or no entry
  ''' matches, FirstOrDefault yields a default pair whose Value is Nothing.
  ''' </summary>
  Public ReadOnly Property SelectedReceiptType As KeyValuePair(Of DLReceiptModel.ReceiptTypeEnum, String)
    Get
      Return ReceiptTypeEnums.Where(Function(x) ReceiptType.HasValue AndAlso x.Key = ReceiptType.Value).FirstOrDefault()
    End Get
  End Property
#End Region

#Region "I/O Properties"
  ''' <summary>
  ''' Typed view of ItemModelBase. TryCast yields Nothing when the base holds a different model
  ''' type, which sends every getter below to the LKDLReceiptViewModel branch and makes every setter
  ''' do nothing.
  ''' </summary>
  Public Overloads Property ItemModel As DLReceiptModel
    Get
      Return TryCast(ItemModelBase, DLReceiptModel)
    End Get
    Set(value As DLReceiptModel)
      ItemModelBase = value
    End Set
  End Property

  <VSEditor("tblDLReceipt", "AcademicYear")>
  Public Property AcademicYear As Guid?
    Get
      ' Sources are tried in a fixed order: design mode first, then the loaded model, then the
      ' lookup view model queried by this property's name, else Nothing.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.AcademicYear.HasValue Then Return ItemModel.AcademicYear Else Return Nothing
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of Guid?)("AcademicYear")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      ' Without a loaded model the assignment is dropped, so values shown from
      ' LKDLReceiptViewModel cannot be edited through this property.
      If ItemModel IsNot Nothing Then
        ' Captured before the write so that PropertyModified receives the value the field held
        ' before this assignment.
        Dim m_AcademicYear As Guid? = ItemModel.AcademicYear

        ' Notifications go out only when ChangePropertyValue reports a change; the visibility and
        ' lookup properties are included because both are derived from this value.
        If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") = True Then
          RaisePropertyChanged("AcademicYear")
          RaisePropertyChanged("AcademicYear_Visible")
          RaisePropertyChanged("AcademicYear_AcademicYearLK")
        End If

        ' Runs whether or not the value changed, so assigning the current value again still flags
        ' the model, this view model and an attached parent collection as modified.
        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified("AcademicYear", m_AcademicYear, True)
      End If
    End Set
  End Property
  Public ReadOnly Property AcademicYear_Label As String
    Get
      Dim strResult As String = ""
      ' UserGetLabelDsc fills strResult and returns True when user-defined text exists; otherwise
      ' the language table is asked for key "AcademicYear" with "Academic Year" as its default
      ' text.
      If UserGetLabelDsc("AcademicYear", strResult) = False Then
        strResult = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If

      Return strResult
    End Get
  End Property
  Public Property AcademicYear_IsChecked As Boolean
    Get
      ' The checked state is just whether a value is present, so clearing AcademicYear by any
      ' route also unchecks the box.
      Return AcademicYear.HasValue
    End Get
    Set(value As Boolean)
      ' The old flag is kept for the PropertyModified call at the end of the setter.
      Dim m_Flag As Boolean = AcademicYear.HasValue

      Dim m_Value As Guid? = AcademicYear

      ' Unchecking clears the value through the AcademicYear setter, which performs the
      ' modification tracking and value notifications.
      If value = False Then
        m_Value = Nothing
        AcademicYear = m_Value
      Else
        ' Checking needs at least one available entry; with none, a message is shown and
        ' AcademicYear stays empty, so the getter still reports False afterwards.
        If AvailableAcademicYearLK.Count = 0 Then
          DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
        Else
          ' Checking selects the first entry of AvailableAcademicYearLK through the lookup
          ' property rather than assigning AcademicYear directly.
          AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
          RaisePropertyChanged("AcademicYear_AcademicYearLK")
        End If
      End If

      ' Raised in every branch, including the one that shows the message, so a bound checkbox
      ' re-reads the getter and shows unchecked when no value was set.
      RaisePropertyChanged("AcademicYear_IsChecked")
      RaisePropertyChanged("AcademicYear_Visible")

      PropertyModified("AcademicYear_IsChecked", m_Flag, True)
    End Set
  End Property
  Public ReadOnly Property AcademicYear_Visible As Boolean
    Get
      ' User code decides first: Hide and Show apply outright. When nothing is specified, the
      ' field is hidden only in View mode with no value, and any other enum result hides it.
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In View mode with AcademicYear empty this returns False; in any other view mode the
          ' field shows even when empty so that it can be filled in.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If AcademicYear.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property AcademicYear_ToolTip As String
    Get
      ' An empty string from UserDefinedToolTip means no user tooltip exists, which triggers the
      ' language-table lookup with key "AcademicYear_ToolTip".
      Dim strResult As String = UserDefinedToolTip("AcademicYear")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("AcademicYear_ToolTip", "Enter Academic Year")
      End If

      Return strResult
    End Get
  End Property

  <VSEditor("tblDLReceipt", "CardTransaction")>
  Public Property CardTransaction As Guid?
    Get
      ' Same source order as AcademicYear: design mode, loaded model, lookup view model by name,
      ' else Nothing.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.CardTransaction.HasValue Then Return ItemModel.CardTransaction Else Return Nothing
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of Guid?)("CardTransaction")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim m_CardTransaction As Guid? = ItemModel.CardTransaction

        ' The lookup and visibility properties are notified along with the value because both
        ' derive from CardTransaction.
        If ChangePropertyValue(ItemModel.CardTransaction, value, "CardTransaction") = True Then
          RaisePropertyChanged("CardTransaction")
          RaisePropertyChanged("CardTransaction_Visible")
          RaisePropertyChanged("CardTransaction_CardTransactionLK")
        End If

        ' Flags are set even for an unchanged value, as in the other setters.
        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified("CardTransaction", m_CardTransaction, True)
      End If
    End Set
  End Property
  Public ReadOnly Property CardTransaction_Label As String
    Get
      Dim strResult As String = ""
      ' User label first, then the language table with "Card Transaction" as the default text.
      If UserGetLabelDsc("CardTransaction", strResult) = False Then
        strResult = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
      End If

      Return strResult
    End Get
  End Property
  Public Property CardTransaction_IsChecked As Boolean
    Get
      Return CardTransaction.HasValue
    End Get
    Set(value As Boolean)
      ' Unlike AcademicYear_IsChecked, checking the box assigns nothing, so CardTransaction stays
      ' empty and the getter keeps returning False until a value is set elsewhere.
      Dim m_Flag As Boolean = CardTransaction.HasValue

      ' Only unchecking changes data, by clearing CardTransaction through its own setter.
      If value = False Then CardTransaction = Nothing
      RaisePropertyChanged("CardTransaction_IsChecked")
      RaisePropertyChanged("CardTransaction_Visible")

      PropertyModified("CardTransaction_IsChecked", m_Flag, True)
    End Set
  End Property
  Public ReadOnly Property CardTransaction_Visible As Boolean
    Get
      ' Same rule as the other optional fields: in View mode an empty CardTransaction is hidden
      ' unless user code says Show.
      Select Case UserCodeCheckVisibility("CardTransaction")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardTransaction.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CardTransaction_ToolTip As String
    Get
      ' Falls back to the language table only when no user tooltip is defined.
      Dim strResult As String = UserDefinedToolTip("CardTransaction")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("CardTransaction_ToolTip", "Enter Card Transaction")
      End If

      Return strResult
    End Get
  End Property

  <VSEditor("tblDLReceipt", "ChequeNo", MaxLength:=8)>
  Public Property ChequeNo As String
    Get
      ' Design mode returns fixed text so a designer can lay out the bound control.
      If Bootstrapper.IsDesignMode Then
        Return "(ChequeNo Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.ChequeNo
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of String)("ChequeNo")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so ChequeNo cannot be set to Nothing through this setter,
      ' while assigning "" does go through.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim m_ChequeNo As String = ItemModel.ChequeNo

        ' Only ChequeNo itself is notified here.
        If ChangePropertyValue(ItemModel.ChequeNo, value, "ChequeNo") = True Then RaisePropertyChanged("ChequeNo")

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' The previous cheque number, captured before the write, is handed to PropertyModified.
        PropertyModified("ChequeNo", m_ChequeNo, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ChequeNo_Label As String
    Get
      Dim strResult As String = ""
      ' User label first, then key "ChequeNo" with "Cheque No" as the default text.
      If UserGetLabelDsc("ChequeNo", strResult) = False Then
        strResult = XperiosLanguage.GetLanguageString("ChequeNo", "Cheque No")
      End If

      Return strResult
    End Get
  End Property
  Public ReadOnly Property ChequeNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ChequeNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic a Nothing string compares equal to "", so a missing and an empty
            ' cheque number both hide the field in View mode.
            If ChequeNo = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ChequeNo_ToolTip As String
    Get
      ' Language-table fallback with key "ChequeNo_ToolTip" when user code gives "".
      Dim strResult As String = UserDefinedToolTip("ChequeNo")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("ChequeNo_ToolTip", "Enter Cheque No")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Replaces the inherited Debtor with one backed by the receipt model, using the same source
  ''' order as the other getters.
  ''' </summary>
  Public Overrides Property Debtor As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Debtor
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of Guid)("Debtor")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim m_Debtor As Guid = ItemModel.Debtor

        ' Debtor_DebtorLK is refreshed with the value; no visibility notification is raised
        ' because Debtor_Visible does not depend on the value.
        If ChangePropertyValue(ItemModel.Debtor, value, "Debtor") = True Then
          RaisePropertyChanged("Debtor")
          RaisePropertyChanged("Debtor_DebtorLK")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified("Debtor", m_Debtor, True)
      End If
    End Set
  End Property
  ''' <summary>
  ''' Overrides the inherited label with the user-label-then-language lookup used throughout this
  ''' class.
  ''' </summary>
  Public Overrides ReadOnly Property Debtor_Label As String
    Get
      Dim strResult As String = ""
      If UserGetLabelDsc("Debtor", strResult) = False Then
        strResult = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If

      Return strResult
    End Get
  End Property
  Public Overrides ReadOnly Property Debtor_Visible As Boolean
    Get
      ' Hide and Show from user code apply; when nothing is specified both view-mode branches
      ' return True, so only user code can hide Debtor.
      Select Case UserCodeCheckVisibility("Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property Debtor_ToolTip As String
    Get
      ' Empty user tooltip falls back to key "Debtor_ToolTip".
      Dim strResult As String = UserDefinedToolTip("Debtor")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Backed by the receipt model in place of the inherited implementation; same source order as the
  ''' other getters.
  ''' </summary>
  Public Overrides Property InvoiceTransID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.InvoiceTransID
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of Guid)("InvoiceTransID")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim m_InvoiceTransID As Guid = ItemModel.InvoiceTransID

        ' Only InvoiceTransID itself is notified; its visibility does not depend on its value.
        If ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID") = True Then
          RaisePropertyChanged("InvoiceTransID")
        End If

        ' Flags are set even for an unchanged value, matching the other setters.
        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        PropertyModified("InvoiceTransID", m_InvoiceTransID, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property InvoiceTransID_Label As String
    Get
      Dim strResult As String = ""
      If UserGetLabelDsc("InvoiceTransID", strResult) = False Then
        ' User label first, then key "InvoiceTransID" with "Invoice Trans ID" as the default.
        strResult = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If

      Return strResult
    End Get
  End Property
  Public Overrides ReadOnly Property InvoiceTransID_Visible As Boolean
    Get
      ' As with Debtor, an unspecified result shows the field in every view mode, so only user
      ' code hides it.
      Select Case UserCodeCheckVisibility("InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property InvoiceTransID_ToolTip As String
    Get
      ' Empty user tooltip falls back to key "InvoiceTransID_ToolTip".
      Dim strResult As String = UserDefinedToolTip("InvoiceTransID")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("InvoiceTransID_ToolTip", "Enter Invoice Trans ID")
      End If

      Return strResult
    End Get
  End Property

  ''' <summary>
  ''' Overrides the inherited Narrative with one backed by the receipt model; no visibility override
  ''' is declared here.
  ''' </summary>
  Public Overrides Property Narrative As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Narrative Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Narrative
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of String)("Narrative")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored, as with ChequeNo; "" is written through.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim m_Narrative As String = ItemModel.Narrative

        If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") = True Then RaisePropertyChanged("Narrative")

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' Reports the narrative held before this assignment.
        PropertyModified("Narrative", m_Narrative, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Narrative_Label As String
    Get
      Dim strResult As String = ""
      ' User label first, then key "Narrative" with "Narrative" as the default.
      If UserGetLabelDsc("Narrative", strResult) = False Then
        strResult = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If

      Return strResult
    End Get
  End Property
  Public Overrides ReadOnly Property Narrative_ToolTip As String
    Get
      ' Empty user tooltip falls back to key "Narrative_ToolTip".
      Dim strResult As String = UserDefinedToolTip("Narrative")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
      End If

      Return strResult
    End Get
  End Property

  Public ReadOnly Property PaySlipDate_Formatted As String
    Get
      Dim strResult As String = ""
      ' User code may supply the text; otherwise a present date is formatted with the current UI
      ' culture as two-digit day, abbreviated month name and two-digit year, and an empty date
      ' gives "".
      If UserGetFormattedValue("PaySlipDate", strResult) = False Then
        If PaySlipDate.HasValue Then strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PaySlipDate)
      End If

      Return strResult
    End Get
  End Property

  <VSEditor("tblDLReceipt", "PaySlipDate")>
  Public Property PaySlipDate As Date?
    Get
      ' Design mode converts fixed text to a date through CType rather than reading a model.
      If Bootstrapper.IsDesignMode Then
        Return CType("01-Jan-2000", Date)
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.PaySlipDate.HasValue Then Return ItemModel.PaySlipDate Else Return Nothing
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of Date?)("PaySlipDate")
      Else
        Return Nothing
      End If
    End Get
    Set(value As Date?)
      If ItemModel IsNot Nothing Then
        Dim m_PaySlipDate As Date? = ItemModel.PaySlipDate

        ' PaySlipDate_Formatted is notified with the value because its text is derived from
        ' PaySlipDate.
        If ChangePropertyValue(ItemModel.PaySlipDate, value, "PaySlipDate") = True Then
          RaisePropertyChanged("PaySlipDate")
          RaisePropertyChanged("PaySlipDate_Formatted")
          RaisePropertyChanged("PaySlipDate_Visible")
        End If

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True
        ' PropertyModified receives the date held before this assignment.
        PropertyModified("PaySlipDate", m_PaySlipDate, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PaySlipDate_Label As String
    Get
      Dim strResult As String = ""
      ' User label first, then key "PaySlipDate" with "Pay Slip Date" as the default.
      If UserGetLabelDsc("PaySlipDate", strResult) = False Then
        strResult = XperiosLanguage.GetLanguageString("PaySlipDate", "Pay Slip Date")
      End If

      Return strResult
    End Get
  End Property
  Public Property PaySlipDate_IsChecked As Boolean
    Get
      Return PaySlipDate.HasValue
    End Get
    Set(value As Boolean)
      Dim m_Flag As Boolean = PaySlipDate.HasValue

      Dim m_Value As Date? = PaySlipDate

      ' Unchecking clears the date; checking always sets today's date with the time part removed,
      ' replacing any date already present.
      If value = False Then
        m_Value = Nothing
      Else
        m_Value = Date.Now.Date
      End If

      ' Goes through the PaySlipDate setter, so modification tracking and value notifications
      ' happen there, and this setter only adds the IsChecked and visibility notifications.
      PaySlipDate = m_Value

      RaisePropertyChanged("PaySlipDate_IsChecked")
      RaisePropertyChanged("PaySlipDate_Visible")

      PropertyModified("PaySlipDate_IsChecked", m_Flag, True)
    End Set
  End Property
  Public ReadOnly Property PaySlipDate_Visible As Boolean
    Get
      ' In View mode an empty PaySlipDate is hidden unless user code says Show; other view modes
      ' always show it.
      Select Case UserCodeCheckVisibility("PaySlipDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PaySlipDate.HasValue = False Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PaySlipDate_ToolTip As String
    Get
      ' Empty user tooltip falls back to key "PaySlipDate_ToolTip".
      Dim strResult As String = UserDefinedToolTip("PaySlipDate")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("PaySlipDate_ToolTip", "Enter Pay Slip Date")
      End If

      Return strResult
    End Get
  End Property

  <VSEditor("tblDLReceipt", "PaySlipNo", MaxLength:=16)>
  Public Property PaySlipNo As String
    Get
      ' Design mode returns fixed text; otherwise the loaded model or the lookup view model
      ' supplies the value.
      If Bootstrapper.IsDesignMode Then
        Return "(PaySlipNo Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.PaySlipNo
      ElseIf LKDLReceiptViewModel IsNot Nothing Then
        Return LKDLReceiptViewModel.GetValue(Of String)("PaySlipNo")
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so PaySlipNo can be emptied only by assigning "".
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim m_PaySlipNo As String = ItemModel.PaySlipNo

        If ChangePropertyValue(ItemModel.PaySlipNo, value, "PaySlipNo") = True Then RaisePropertyChanged("PaySlipNo")

        ItemModel.MarkAsModified()

        If Attached Then ParentCollection.Modified = True
        Modified = True

        ' The previous slip number goes to PropertyModified after the modified flags are set.
        PropertyModified("PaySlipNo", m_PaySlipNo, True)
      End If
    End Set
  End Property
  Public ReadOnly Property PaySlipNo_Label As String
    Get
      Dim strResult As String = ""
      ' User label first, then key "PaySlipNo" with "Pay Slip No" as the default.
      If UserGetLabelDsc("PaySlipNo", strResult) = False Then
        strResult = XperiosLanguage.GetLanguageString("PaySlipNo", "Pay Slip No")
      End If

      Return strResult
    End Get
  End Property
  Public ReadOnly Property PaySlipNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PaySlipNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Nothing and "" compare equal here, so a missing slip number hides the field in View
            ' mode just like an empty one.
            If PaySlipNo = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property PaySlipNo_ToolTip As String
    Get
      ' Empty user tooltip falls back to key "PaySlipNo_ToolTip".
      Dim strResult As String = UserDefinedToolTip("PaySlipNo")
      If strResult = "" Then
        strResult = XperiosLanguage.GetLanguageString("PaySlipNo_ToolTip", "Enter Pay Slip No")
      End If

      Return strResult
    End Get
  End Property
#End Region

End Class
