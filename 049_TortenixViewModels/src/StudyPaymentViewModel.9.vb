' Exposes read-only display data for one study payment: fields of its linked card schedule and of
' its linked invoice, each with a label, most with a visibility flag, and some with a formatted
' string. Values are read through the CardSchedule_CardScheduleLK and InvoiceTransID_DLInvoiceLK
' links, and in design mode each returns a fixed sample instead. Labels and formatted text first
' ask UserGetLabelDsc or UserGetFormattedValue for an override, then fall back to a text lookup or
' a built-in format. Visibility asks UserCodeCheckVisibility; on UseDefault it hides empty values
' only in View mode. Reading the invoice link when it does not match InvoiceTransID starts
' EnsureInvoiceTransID_DLInvoiceLKLoaded on a background task and returns whatever is cached, so
' every invoice-derived value can lag until that task completes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class StudyPaymentViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Model Driven properties "
#Region " CardSchedule_CustomerRef property "
  ''' <summary>
  ''' The attribute ties this property to the CustomerRef column of tblCardSchedule and declares a
  ''' maximum length of 50, matching the other card schedule fields below, each with its own column
  ''' and length.
  ''' </summary>
  <VSEditor("tblCardSchedule", "CustomerRef", MaxLength:=50)>
  Public ReadOnly Property CardSchedule_CustomerRef As String
    Get
      ' Design mode returns a fixed sample string so a designer shows text without a loaded card
      ' schedule; the same switch is used by every value property in this class.
      If Bootstrapper.isDesignMode Then
        Return "(CustomerRef Value)"
      Else
        ' The null-conditional read gives Nothing rather than throwing when no card schedule is
        ' linked.
        Return CardSchedule_CardScheduleLK?.CustomerRef
      End If
    End Get
  End Property
#End Region

#Region " CardSchedule_CustomerRef_Label property "
  Public ReadOnly Property CardSchedule_CustomerRef_Label As String
    Get
      Dim label As String = ""
      ' UserGetLabelDsc fills label ByRef and returns True when it supplies an override under the
      ' prefixed key; only when it returns False is the shared text lookup used, keyed by the bare
      ' column name with a readable default. Properties that share a bare key, such as any other
      ' "Status" field, therefore share that fallback text.
      If Not UserGetLabelDsc("CardSchedule_CustomerRef", label) Then label = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
      Return label
    End Get
  End Property
#End Region

#Region " CardSchedule_CustomerRef_Visible property "
  Public ReadOnly Property CardSchedule_CustomerRef_Visible As Boolean
    Get
      ' Each _Visible property follows this pattern: an explicit Hidden or Visible from
      ' UserCodeCheckVisibility wins outright, and any value other than the three handled ones
      ' hides the field.
      Select Case UserCodeCheckVisibility("CardSchedule_CustomerRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Under UseDefault an empty field is hidden only while viewing; in any other view mode
          ' the field is always shown so it can be filled in or inspected.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic a Nothing string compares equal to "", so with no card schedule
            ' linked the value is Nothing and the field is hidden in View mode just as for an
            ' empty reference.
            If CardSchedule_CustomerRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region
#Region " CardSchedule_CardTransRef property "
  <VSEditor("tblCardSchedule", "CardTransRef", MaxLength:=100)>
  Public ReadOnly Property CardSchedule_CardTransRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardTransRef Value)"
      Else
        ' Like CustomerRef, this yields Nothing when no card schedule is linked; the attribute
        ' above declares a longer maximum of 100.
        Return CardSchedule_CardScheduleLK?.CardTransRef
      End If
    End Get
  End Property
#End Region

#Region " CardSchedule_CardTransRef_Label property "
  Public ReadOnly Property CardSchedule_CardTransRef_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("CardSchedule_CardTransRef", label) Then label = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
      Return label
    End Get
  End Property
#End Region

#Region " CardSchedule_CardTransRef_Visible property "
  Public ReadOnly Property CardSchedule_CardTransRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardSchedule_CardTransRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardSchedule_CardTransRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region
#Region " CardSchedule_Last4Digits property "
  ''' <summary>
  ''' The declared maximum length of 4 matches the column name; nothing in this getter enforces or
  ''' trims the length.
  ''' </summary>
  <VSEditor("tblCardSchedule", "Last4Digits", MaxLength:=4)>
  Public ReadOnly Property CardSchedule_Last4Digits As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Last4Digits Value)"
      Else
        Return CardSchedule_CardScheduleLK?.Last4Digits
      End If
    End Get
  End Property
#End Region

#Region " CardSchedule_Last4Digits_Label property "
  Public ReadOnly Property CardSchedule_Last4Digits_Label As String
    Get
      Dim label As String = ""
      ' The fallback default text is "Last 4Digits" exactly as written, since it is passed
      ' straight through to GetTextString.
      If Not UserGetLabelDsc("CardSchedule_Last4Digits", label) Then label = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
      Return label
    End Get
  End Property
#End Region

#Region " CardSchedule_Last4Digits_Visible property "
  Public ReadOnly Property CardSchedule_Last4Digits_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardSchedule_Last4Digits")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing or empty value hides the field in View mode, as described for CustomerRef.
            If CardSchedule_Last4Digits = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region
#Region " CardSchedule_CardType property "
  ''' <summary>
  ''' Declared against the CardType column with a maximum length of 50.
  ''' </summary>
  <VSEditor("tblCardSchedule", "CardType", MaxLength:=50)>
  Public ReadOnly Property CardSchedule_CardType As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardType Value)"
      Else
        Return CardSchedule_CardScheduleLK?.CardType
      End If
    End Get
  End Property
#End Region

#Region " CardSchedule_CardType_Label property "
  Public ReadOnly Property CardSchedule_CardType_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("CardSchedule_CardType", label) Then label = EnsembleViewModel.GetTextString("CardType", "Card Type")
      Return label
    End Get
  End Property
#End Region

#Region " CardSchedule_CardType_Visible property "
  Public ReadOnly Property CardSchedule_CardType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardSchedule_CardType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CardSchedule_CardType = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region
#Region " CardSchedule_Expires property "
  ''' <summary>
  ''' Declared with a maximum length of 5; the value is returned as stored, as a string, with no
  ''' date parsing.
  ''' </summary>
  <VSEditor("tblCardSchedule", "Expires", MaxLength:=5)>
  Public ReadOnly Property CardSchedule_Expires As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Expires Value)"
      Else
        Return CardSchedule_CardScheduleLK?.Expires
      End If
    End Get
  End Property
#End Region

#Region " CardSchedule_Expires_Label property "
  Public ReadOnly Property CardSchedule_Expires_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("CardSchedule_Expires", label) Then label = EnsembleViewModel.GetTextString("Expires", "Expires")
      Return label
    End Get
  End Property
#End Region

#Region " CardSchedule_Expires_Visible property "
  Public ReadOnly Property CardSchedule_Expires_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CardSchedule_Expires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Expiry is kept as text, so only an empty or Nothing value hides it; any non-empty
            ' text shows, whatever its form.
            If CardSchedule_Expires = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region
#Region " InvoiceTransID FK property "
  '''<summary>
  ''' Gets or sets the linked invoice.
  ''' </summary>
  Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Get
      'If the ID Is Set, And the FK has not yet been loaded, Or it has been but they hvae different ID'sthen load It

      If InvoiceTransID.HasValue AndAlso
      (m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse
       m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID) Then
        ' The load runs as a fire-and-forget task: the getter does not wait, and every read made
        ' while the ID still mismatches or the link is still unset starts another task. Example:
        ' with InvoiceTransID 42 and a cached invoice of ID 17, this read starts a load and still
        ' returns the ID-17 invoice.
        Task.Run(Function() EnsureInvoiceTransID_DLInvoiceLKLoaded())
      End If
      ' Returns the cached link as it is now, which may be Nothing or belong to a different
      ' invoice until the background load replaces it.
      Return m_InvoiceTransID_DLInvoiceLK
    End Get
    Set(value As LKDLInvoiceViewModel)
      ' The new link is stored first, so even assigning Nothing clears the cache; in that case
      ' InvoiceTransID is left unchanged, which means the next read of the getter starts a load
      ' again if an ID is set.
      m_InvoiceTransID_DLInvoiceLK = value
      ' The ID is copied and the row marked modified only when a non-Nothing invoice is assigned
      ' whose ID differs from InvoiceTransID or when InvoiceTransID has no value; assigning the
      ' invoice already linked changes nothing else.
      If Not m_InvoiceTransID_DLInvoiceLK Is Nothing AndAlso
                 (Not InvoiceTransID.HasValue OrElse
                  InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID OrElse
                  Not InvoiceTransID.HasValue) Then
        ' Keeping InvoiceTransID in step with the assigned invoice is what stops the getter from
        ' treating the cache as mismatched and starting a reload.
        InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
        ' When the row is attached the change is recorded on ParentCollection; otherwise the row's
        ' own Modified flag is set.
        If Attached Then
          ParentCollection.Modified = True
        Else
          Modified = True
        End If

      End If

    End Set
  End Property

  Public ReadOnly Property InvoiceTransID_DisplayName As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Reads through the lazy getter, so this may start a background load and returns Nothing
        ' when no invoice is cached.
        Return InvoiceTransID_DLInvoiceLK?.DisplayName
      End If
    End Get
  End Property
#End Region
#Region " InvoiceTransID_TransNo property "
  '''<summary>
  ''' Gets the Linked item's TransNo 
  ''' </summary>
  <VSEditor("tblDLInvoice", "TransNo")>
  Public ReadOnly Property InvoiceTransID_TransNo As Integer
    Get
      If Bootstrapper.isDesignMode Then
        ' Design-mode samples for the invoice fields are fixed literals chosen by type: 1 for
        ' numbers, a sample date, a sample status code and placeholder text.
        Return 1
      Else
        Dim invoice As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
        ' The getter result is copied to a local once, so the null check and the read use the same
        ' object even if the background load swaps the cached invoice in between.
        If invoice Is Nothing Then Return 0
        Return invoice.TransNo
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransNo_Label property "
  Public ReadOnly Property InvoiceTransID_TransNo_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransNo", label) Then label = EnsembleViewModel.GetTextString("TransNo", "Trans No")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransNo_Visible property "
  Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing invoice yields 0, so in View mode the field is hidden both with no invoice
            ' and with an invoice whose TransNo is 0.
            If InvoiceTransID_TransNo = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransDate property "
  '''<summary>
  ''' Gets the Linked item's TransDate 
  ''' </summary>
  <VSEditor("tblDLInvoice", "TransDate")>
  Public ReadOnly Property InvoiceTransID_TransDate As Date
    Get
      If Bootstrapper.isDesignMode Then
        ' CDate parses the literal using the current culture's rules; this path runs only in
        ' design mode.
        Return CDate("01-Jan-2000")
      Else
        Dim invoice As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
        ' Date.MinValue stands for "no invoice" and is what the visibility check below tests for.
        If invoice Is Nothing Then Return Date.MinValue
        Return invoice.TransDate
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransDate_Formatted property "
  Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
    Get
      Dim formatted As String = ""
      ' Without an override the date is formatted with the current UI culture as a two-digit day,
      ' abbreviated month name and two-digit year; with no invoice this formats Date.MinValue
      ' rather than returning an empty string.
      If Not UserGetFormattedValue("InvoiceTransID_TransDate", formatted) Then formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
      Return formatted
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransDate_Label property "
  Public ReadOnly Property InvoiceTransID_TransDate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransDate", label) Then label = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransDate_Visible property "
  Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Only the Date.MinValue marker hides the date in View mode; any real date is shown.
            If InvoiceTransID_TransDate = Date.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_Debtor property "
  '''<summary>
  ''' Gets the Linked item's Debtor 
  ''' </summary>
  <VSEditor("tblDLInvoice", "Debtor")>
  Public ReadOnly Property InvoiceTransID_Debtor As Guid
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a fixed GUID parsed from a literal.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim invoice As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
        ' Guid is a value type here, so Nothing converts to the type's default value rather than a
        ' null, and a missing invoice cannot be told apart from a stored default.
        If invoice Is Nothing Then Return Nothing
        Return invoice.Debtor
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_Debtor_Label property "
  Public ReadOnly Property InvoiceTransID_Debtor_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_Debtor", label) Then label = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_Debtor_Visible property "
  Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' Unlike the other fields, UseDefault shows the Debtor in every view mode, so the
          ' empty-value rule does not apply to it.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransValue property "
  '''<summary>
  ''' Gets the Linked item's TransValue 
  ''' </summary>
  <VSEditor("tblDLInvoice", "TransValue")>
  Public ReadOnly Property InvoiceTransID_TransValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      Else
        Dim invoice As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
        ' 0D stands for "no invoice", so in View mode a missing invoice and a zero amount both
        ' hide the field.
        If invoice Is Nothing Then Return 0D
        Return invoice.TransValue
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransValue_Formatted property "
  Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
    Get
      Dim formatted As String = ""
      ' Without an override, "{0:c}" formats with the current culture's currency settings, not the
      ' UI culture used for the date; for example 1234.5 under en-GB gives £1,234.50. A missing
      ' invoice shows the culture's zero amount.
      If Not UserGetFormattedValue("InvoiceTransID_TransValue", formatted) Then formatted = String.Format("{0:c}", InvoiceTransID_TransValue)
      Return formatted
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransValue_Label property "
  Public ReadOnly Property InvoiceTransID_TransValue_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_TransValue", label) Then label = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_TransValue_Visible property "
  Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A TransValue of exactly zero, whether real or from a missing invoice, hides the
            ' field in View mode.
            If InvoiceTransID_TransValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_PaidValue property "
  '''<summary>
  ''' Gets the Linked item's PaidValue 
  ''' </summary>
  <VSEditor("tblDLInvoice", "PaidValue")>
  Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      Else
        Dim invoice As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
        If invoice Is Nothing Then Return 0D
        Return invoice.PaidValue
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_PaidValue_Formatted property "
  Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
    Get
      Dim formatted As String = ""
      ' Formatted the same way as TransValue: current culture currency, with zero shown when no
      ' invoice is cached.
      If Not UserGetFormattedValue("InvoiceTransID_PaidValue", formatted) Then formatted = String.Format("{0:c}", InvoiceTransID_PaidValue)
      Return formatted
    End Get
  End Property
#End Region

#Region " InvoiceTransID_PaidValue_Label property "
  Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_PaidValue", label) Then label = EnsembleViewModel.GetTextString("PaidValue", "Paid Value")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_PaidValue_Visible property "
  Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_PaidValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An unpaid invoice, whose PaidValue is zero, has this field hidden in View mode the
            ' same way as a missing invoice.
            If InvoiceTransID_PaidValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_Status property "
  '''<summary>
  ''' Gets the Linked item's Status 
  ''' </summary>
  <VSEditor("tblDLInvoice", "Status", MaxLength:=1)>
  Public ReadOnly Property InvoiceTransID_Status As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "D"
      Else
        ' The status is a single-character code, Nothing when no invoice is cached.
        Return InvoiceTransID_DLInvoiceLK?.Status
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_Status_Formatted property "
  Public ReadOnly Property InvoiceTransID_Status_Formatted As String
    Get
      Dim formatted As String = ""
      ' The override is checked before the Nothing test, so UserGetFormattedValue can supply text
      ' even when there is no invoice.
      If Not UserGetFormattedValue("InvoiceTransID_Status", formatted) Then
        If InvoiceTransID_Status Is Nothing Then
          formatted = ""
        Else
          ' Known codes map to words: "D" to Disputed, "N" to Normal, "R" to Review; the
          ' design-mode sample "D" therefore shows as Disputed.
          Select Case InvoiceTransID_Status
            Case "D"
              formatted = "Disputed"
            Case "N"
              formatted = "Normal"
            Case "R"
              formatted = "Review"
            Case Else
              ' Any code not listed, including an empty string, formats as empty text rather than
              ' raising an error.
              formatted = ""
          End Select
        End If
      End If
      Return formatted
    End Get
  End Property
#End Region

#Region " InvoiceTransID_Status_Label property "
  Public ReadOnly Property InvoiceTransID_Status_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_Status", label) Then label = EnsembleViewModel.GetTextString("Status", "Status")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_Status_Visible property "
  Public ReadOnly Property InvoiceTransID_Status_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A Nothing status compares equal to "", so with no invoice the status is hidden in
            ' View mode; an unrecognised non-empty code still shows here even though its formatted
            ' text is empty.
            If InvoiceTransID_Status = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_OrderNo property "
  '''<summary>
  ''' Gets the Linked item's OrderNo 
  ''' </summary>
  <VSEditor("tblDLInvoice", "OrderNo", MaxLength:=50)>
  Public ReadOnly Property InvoiceTransID_OrderNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(OrderNo Value)"
      Else
        ' Nothing when no invoice is cached; the declared maximum length is 50.
        Return InvoiceTransID_DLInvoiceLK?.OrderNo
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_OrderNo_Label property "
  Public ReadOnly Property InvoiceTransID_OrderNo_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_OrderNo", label) Then label = EnsembleViewModel.GetTextString("OrderNo", "Order No")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_OrderNo_Visible property "
  Public ReadOnly Property InvoiceTransID_OrderNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_OrderNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when there is no order number or no invoice.
            If InvoiceTransID_OrderNo = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_InvoiceHeading property "
  '''<summary>
  ''' Gets the Linked item's InvoiceHeading 
  ''' </summary>
  <VSEditor("tblDLInvoice", "InvoiceHeading", MaxLength:=255)>
  Public ReadOnly Property InvoiceTransID_InvoiceHeading As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(InvoiceHeading Value)"
      Else
        ' Nothing when no invoice is cached; declared with a maximum length of 255.
        Return InvoiceTransID_DLInvoiceLK?.InvoiceHeading
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_InvoiceHeading_Label property "
  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_InvoiceHeading", label) Then label = EnsembleViewModel.GetTextString("InvoiceHeading", "Invoice Heading")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_InvoiceHeading_Visible property "
  Public ReadOnly Property InvoiceTransID_InvoiceHeading_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_InvoiceHeading")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If InvoiceTransID_InvoiceHeading = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_AcademicYear property "
  '''<summary>
  ''' Gets the Linked item's AcademicYear 
  ''' </summary>
  <VSEditor("tblDLInvoice", "AcademicYear")>
  Public ReadOnly Property InvoiceTransID_AcademicYear As Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then
        ' Design mode returns a fixed GUID wrapped in the nullable type, so the field has a value
        ' and shows in View mode.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Dim invoice As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
        ' Here Nothing gives a nullable with no value, so unlike Debtor a missing invoice is
        ' distinguishable and drives the HasValue test below.
        If invoice Is Nothing Then Return Nothing
        Return invoice.AcademicYear
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_AcademicYear_Label property "
  Public ReadOnly Property InvoiceTransID_AcademicYear_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_AcademicYear", label) Then label = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
      Return label
    End Get
  End Property
#End Region

#Region " InvoiceTransID_AcademicYear_Visible property "
  Public ReadOnly Property InvoiceTransID_AcademicYear_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("InvoiceTransID_AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when the invoice has no academic year or no invoice is cached.
            If Not InvoiceTransID_AcademicYear.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region " InvoiceTransID_InvoiceType property "
  '''<summary>
  ''' Gets the Linked item's InvoiceType 
  ''' </summary>
  <VSEditor("tblDLInvoice", "InvoiceType")>
  Public ReadOnly Property InvoiceTransID_InvoiceType As Nullable(Of Byte)
    Get
      If Bootstrapper.isDesignMode Then
        ' The design-mode sample 1 formats below as "Pupil Charge".
        Return CByte(1)
      Else
        Dim invoice As LKDLInvoiceViewModel = InvoiceTransID_DLInvoiceLK
        If invoice Is Nothing Then Return Nothing
        Return invoice.InvoiceType
      End If
    End Get
  End Property
#End Region

#Region " InvoiceTransID_InvoiceType_Formatted property "
  Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue("InvoiceTransID_InvoiceType", formatted) Then
        ' Codes map to fixed English names: 1, 2 and 3, then 11, 12, 13 and 15, each to the name
        ' in its case; the order of cases does not matter because each value appears once, and
        ' these names are not passed through GetTextString.
        Select Case InvoiceTransID_InvoiceType
          Case 1
            formatted = "Pupil Charge"
          Case 11
            formatted = "Audition"
          Case 12
            formatted = "Event"
          Case 13
            formatted = "Study"
          Case 15
            formatted = "Exams Sessions"
          Case 2
            formatted = "Group Membership"
          Case 3
            formatted = "Hire Charge"
          ' Unlisted codes, such as 4 or 14, give an empty string.
          Case Else
            formatted = ""
        End Select
      End If
      Return formatted
    End Get
  End Property
#End Region

#Region " InvoiceTransID_InvoiceType_Label property "
  Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("InvoiceTransID_InvoiceType", label) Then label = EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
      Return label
    End Get
  End Property
#End Region

#End Region

End Class
