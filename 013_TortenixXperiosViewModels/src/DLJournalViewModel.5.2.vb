Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLJournalViewModel
  Inherits ContactLedgerViewModel


#Region "Contact"

#Region "[Contact]"

#Region "[Address]"

#Region "[AddressLine1]"
  Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
    Get
      ' A user-code override wins over the built-in rule. Any result other than the three listed
      ' values hides the field. NameOf ties the key to the property name, so renaming the
      ' property changes the key user code receives.
      Select Case UserCodeCheckVisibility(NameOf(Debtor_AddressLine1))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, comparing a string with "" is also True for Nothing. In view mode the field
            ' is hidden when it is empty and when no debtor is loaded. In every other mode it is
            ' always shown so it can be edited.
            If Debtor_AddressLine1 = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[AddressLine2]"
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
  Public ReadOnly Property Debtor_AddressLine2 As String
    Get
      ' The designer has no loaded debtor, so it gets a fixed placeholder to lay out against.
      If Bootstrapper.IsDesignMode = True Then Return "(AddressLine2 Value)"
      ' Returns Nothing when no debtor is loaded, and the Visible check then treats it as empty.
      Return Debtor_DebtorLK?.AddressLine2
    End Get
  End Property

  Public ReadOnly Property Debtor_AddressLine2_Label As String
    Get
      Dim sText As String = ""
      ' User code may supply the caption. Only when it declines does the language lookup run,
      ' with the English text as the fallback.
      If UserGetLabelDsc(NameOf(Debtor_AddressLine2), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_AddressLine2))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_AddressLine2 = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[Town]"
  <VSEditor("tblContact", "Town", MaxLength:=50)>
  Public ReadOnly Property Debtor_Town As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Town Value)"
      Return Debtor_DebtorLK?.Town
    End Get
  End Property

  Public ReadOnly Property Debtor_Town_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_Town), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("Town", "Town")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_Town))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_Town = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[County]"
  <VSEditor("tblContact", "County", MaxLength:=50)>
  Public ReadOnly Property Debtor_County As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(County Value)"
      Return Debtor_DebtorLK?.County
    End Get
  End Property

  Public ReadOnly Property Debtor_County_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_County), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("County", "County")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_County))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_County = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[PostCode]"
  <VSEditor("tblContact", "PostCode", MaxLength:=10)>
  Public ReadOnly Property Debtor_PostCode As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(PostCode Value)"
      Return Debtor_DebtorLK?.PostCode
    End Get
  End Property

  Public ReadOnly Property Debtor_PostCode_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_PostCode), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_PostCode))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_PostCode = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#End Region

#Region "[Email]"
  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property Debtor_Email As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Email Value)"
      Return Debtor_DebtorLK?.Email
    End Get
  End Property

  Public ReadOnly Property Debtor_Email_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_Email), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("Email", "Email")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_Email))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_Email = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[FinanceEmail]"
  <VSEditor("tblContact", "FinanceEmail", MaxLength:=100)>
  Public ReadOnly Property Debtor_FinanceEmail As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(FinanceEmail Value)"
      Return Debtor_DebtorLK?.FinanceEmail
    End Get
  End Property

  Public ReadOnly Property Debtor_FinanceEmail_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_FinanceEmail), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("FinanceEmail", "Finance Email")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_FinanceEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_FinanceEmail))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_FinanceEmail = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[Mobile1]"
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property Debtor_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(Mobile1 Value)"
      Return Debtor_DebtorLK?.Mobile1
    End Get
  End Property

  Public ReadOnly Property Debtor_Mobile1_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_Mobile1), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_Mobile1))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_Mobile1 = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[LandLine1]"
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property Debtor_LandLine1 As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(LandLine1 Value)"
      Return Debtor_DebtorLK?.LandLine1
    End Get
  End Property

  Public ReadOnly Property Debtor_LandLine1_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_LandLine1), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_LandLine1))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Debtor_LandLine1 = "" Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[ZendevioContactID]"
  <VSEditor("tblContact", "ZendevioContactID")>
  Public ReadOnly Property Debtor_ZendevioContactID As Guid?
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Debtor_DebtorLK?.ZendevioContactID
    End Get
  End Property

  Public ReadOnly Property Debtor_ZendevioContactID_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_ZendevioContactID), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_ZendevioContactID))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' The ID is nullable, so in view mode it is hidden only when no value is present.
            If Debtor_ZendevioContactID Is Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region "[BlockAllCommunication]"
  <VSEditor("tblContact", "BlockAllCommunication")>
  Public ReadOnly Property Debtor_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then Return False
      Return Debtor_DebtorLK?.BlockAllCommunication
    End Get
  End Property

  Public ReadOnly Property Debtor_BlockAllCommunication_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_BlockAllCommunication), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_BlockAllCommunication))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Under Default this Boolean is shown in every view mode. It has no empty state to
          ' hide on, so False is displayed like True.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View, TortenixCoreEnums.ViewModeEnum.Modify
              Return True
          End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#End Region

#Region "[Archive]"
  <VSEditor("tblDebtor", "Archive")>
  Public ReadOnly Property Debtor_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode = True Then Return False
      Return Debtor_DebtorLK?.Archive
    End Get
  End Property

  Public ReadOnly Property Debtor_Archive_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(Debtor_Archive), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property Debtor_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(Debtor_Archive))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Under Default Archive is shown in every view mode. Neither listed mode changes the
          ' result.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View
            Case TortenixCoreEnums.ViewModeEnum.Modify
          End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#End Region

#Region "DLInvoiceLK"
  Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As Task

  End Function

  ''' <summary>
  ''' Cached lookup of the linked invoice, keyed by InvoiceTransID. Every InvoiceTransID_*
  ''' property below reads through this getter, so each of them can trigger the same load check.
  ''' </summary>
  Public Property InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel
    Get
      ' An InvoiceTransID equal to the default value of its type counts as no linked invoice.
      If InvoiceTransID <> Nothing Then
        ' A reload is wanted when nothing is cached yet or when the cached invoice belongs to a
        ' different ID than the current InvoiceTransID.
        If m_InvoiceTransID_DLInvoiceLK Is Nothing OrElse m_InvoiceTransID_DLInvoiceLK.ID <> InvoiceTransID Then
          ' The load is started on a pool thread and not awaited. This getter returns the value
          ' it already holds, which may be Nothing or the previous invoice until the load has
          ' filled it.
          Task.Run(Async Function()
                     Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
                   End Function)
        End If
      Else
        ' Without an ID the cached invoice is dropped, so invoice fields read from this getter
        ' fall back to Nothing.
        m_InvoiceTransID_DLInvoiceLK = Nothing
      End If
      Return m_InvoiceTransID_DLInvoiceLK
    End Get
    Set(value As LKDLInvoiceViewModel)
      ' The cache is replaced even when value is Nothing. Nothing leaves InvoiceTransID
      ' unchanged.
      m_InvoiceTransID_DLInvoiceLK = value
      If m_InvoiceTransID_DLInvoiceLK IsNot Nothing Then
        ' The record is only flagged as modified when the ID really changes. Assigning the
        ' invoice that is already linked changes nothing.
        If InvoiceTransID <> m_InvoiceTransID_DLInvoiceLK.ID Then
          InvoiceTransID = m_InvoiceTransID_DLInvoiceLK.ID
          ' An attached record reports its change through its parent collection. A detached one
          ' flags itself.
          If Me.Attached Then
            ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If
    End Set
  End Property

#Region ".DisplayName"
  ''' <summary>
  ''' Nothing when no invoice is loaded yet, including while the background load is still running.
  ''' </summary>
  Public ReadOnly Property InvoiceTransID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode = True Then Return "(DisplayName)"
      Return InvoiceTransID_DLInvoiceLK?.DisplayName
    End Get
  End Property
#End Region

#Region ".TransNo"
  <VSEditor("tblDLInvoice", "TransNo")>
  Public ReadOnly Property InvoiceTransID_TransNo As Int32
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      Return InvoiceTransID_DLInvoiceLK?.TransNo
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransNo_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(InvoiceTransID_TransNo), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("TransNo", "Trans No")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_TransNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransNo))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For an Int32, comparing with Nothing means comparing with 0. In view mode a
            ' TransNo of 0 is therefore hidden, the same as when no invoice is loaded.
            If InvoiceTransID_TransNo = Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region ".TransDate"
  <VSEditor("tblDLInvoice", "TransDate")>
  Public ReadOnly Property InvoiceTransID_TransDate As Date
    Get
      ' Fixed placeholder date for the designer only. Runtime values always come from the loaded
      ' invoice.
      If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
      Return InvoiceTransID_DLInvoiceLK?.TransDate
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_TransDate_Formatted As String
    Get
      Dim sText As String = ""
      ' User code may format the date itself. The built-in format applies only when it returns
      ' False.
      If UserGetFormattedValue(NameOf(InvoiceTransID_TransDate), sText) = False Then
        ' Uses a two-digit day, the abbreviated month name and a two-digit year. The month name
        ' comes from the current UI culture, not from CurrentCulture.
        sText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InvoiceTransID_TransDate)
      End If
      Return sText
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransDate_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(InvoiceTransID_TransDate), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_TransDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransDate))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For a Date, Nothing is Date.MinValue. In view mode the field is hidden only for
            ' that value, not for any real date.
            If InvoiceTransID_TransDate = Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region ".Debtor"
  <VSEditor("tblDLInvoice", "Debtor")>
  Public ReadOnly Property InvoiceTransID_Debtor As Guid
    Get
      If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return InvoiceTransID_DLInvoiceLK?.Debtor
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_Debtor_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(InvoiceTransID_Debtor), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_Debtor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_Debtor))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Under Default the invoice's debtor is shown in every view mode, whatever its value,
          ' unlike the other invoice fields, which hide an empty value in view mode.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.ViewModeEnum.View, TortenixCoreEnums.ViewModeEnum.Modify
              Return True
          End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region ".TransValue"
  <VSEditor("tblDLInvoice", "TransValue")>
  Public ReadOnly Property InvoiceTransID_TransValue As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      Return InvoiceTransID_DLInvoiceLK?.TransValue
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_TransValue_Formatted As String
    Get
      Dim sText As String = ""
      ' A user-code format takes precedence. The culture-based currency string is only the
      ' fallback.
      If UserGetFormattedValue(NameOf(InvoiceTransID_TransValue), sText) = False Then
        ' The "c" format gives no provider, so CurrentCulture supplies the currency symbol, the
        ' separators and the decimal places. For example, 1234.5 becomes "£1,234.50" under
        ' en-GB.
        sText = String.Format("{0:c}", InvoiceTransID_TransValue)
      End If
      Return sText
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_TransValue_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(InvoiceTransID_TransValue), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_TransValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_TransValue))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For a Decimal, Nothing is 0. In view mode a TransValue of 0 is hidden, so a
            ' zero-value invoice shows no amount.
            If InvoiceTransID_TransValue = Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#Region ".PaidValue"
  <VSEditor("tblDLInvoice", "PaidValue")>
  Public ReadOnly Property InvoiceTransID_PaidValue As Decimal
    Get
      If Bootstrapper.IsDesignMode = True Then Return 1
      Return InvoiceTransID_DLInvoiceLK?.PaidValue
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_PaidValue_Formatted As String
    Get
      Dim sText As String = ""
      If UserGetFormattedValue(NameOf(InvoiceTransID_PaidValue), sText) = False Then
        ' Uses the same CurrentCulture currency format as TransValue, so both amounts always
        ' agree in symbol and precision.
        sText = String.Format("{0:c}", InvoiceTransID_PaidValue)
      End If
      Return sText
    End Get
  End Property

  Public ReadOnly Property InvoiceTransID_PaidValue_Label As String
    Get
      Dim sText As String = ""
      If UserGetLabelDsc(NameOf(InvoiceTransID_PaidValue), sText) = False Then
        sText = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
      End If
      Return sText
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_PaidValue_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID_PaidValue))
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleFalse
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibleTrue
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' For a Decimal, Nothing is 0. In view mode an invoice with nothing paid yet shows
            ' no PaidValue.
            If InvoiceTransID_PaidValue = Nothing Then Return False
            Return True
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property
#End Region

#End Region

End Class
