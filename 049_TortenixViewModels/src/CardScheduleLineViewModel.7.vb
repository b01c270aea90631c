' Exposes one card-transaction lookup row, chosen by this schedule line's CardTransactionManual
' key, together with read-only views of that row's columns for binding. Each column gets a value,
' a label and a visibility flag, and some also get formatted text. Every value property reads
' through CardTransactionManual_CardTransactionLK, so reading any of them can start a background
' load of the lookup. Until the lookup is present, each value returns Nothing or its type's
' default. Labels, formatting and visibility first ask per-field user hooks keyed by the property
' name as a string, so a renamed property must also have its string renamed. In design mode every
' value is a fixed placeholder, so designers render without data access.
Imports System.Data.SqlClient
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class CardScheduleLineViewModel
  Inherits ListModifyItemBaseViewModel


#Region " Fields in Model "

#Region " Scalar Field: CardTransactionManual "

'  >> The following m_ variable is for lookup field 'CardTransactionManual_CardTransactionLK'

  Public Property CardTransactionManual_CardTransactionLK As LKCardTransactionViewModel
    Get
      ' With no key there is nothing to load, so the getter simply returns the field, which may
      ' still hold an earlier lookup.
      If CardTransactionManual.HasValue Then
        ' A load is needed when no lookup is cached or when the cached lookup belongs to a
        ' different ID, for example after the key was changed directly rather than through the
        ' setter.
        If m_CardTransactionManual_CardTransactionLK Is Nothing OrElse m_CardTransactionManual_CardTransactionLK.ID <> CardTransactionManual Then
          ' The load runs on a thread-pool task and is not awaited, so this read never blocks.
          ' Every read made while the mismatch lasts starts another such task.
          Task.Run(Function() EnsureCardTransactionManual_CardTransactionLKLoaded())
        End If
      End If
      ' Returns the field as it stands right now: Nothing or the lookup for a previous key while a
      ' load is still pending.
      Return m_CardTransactionManual_CardTransactionLK
    End Get
    Set(value As LKCardTransactionViewModel)
      ' Assigning Nothing clears the cached lookup but leaves CardTransactionManual unchanged and
      ' raises no modified flag.
      m_CardTransactionManual_CardTransactionLK = value
      ' VB's Or evaluates both sides. When CardTransactionManual is Nothing, the <> comparison
      ' yields Nothing and Not HasValue yields True, so the whole test is True. For example, a key
      ' of Nothing and an assigned lookup with ID X copies X into the key. Assigning a lookup
      ' whose ID already equals the key gives False Or False, so nothing is flagged.
      If m_CardTransactionManual_CardTransactionLK IsNot Nothing AndAlso (CardTransactionManual <> m_CardTransactionManual_CardTransactionLK.ID Or Not CardTransactionManual.HasValue) Then
        CardTransactionManual = m_CardTransactionManual_CardTransactionLK.ID
        ' An attached line reports the change on its parent collection, and a detached line
        ' records it on itself, so the flag lands wherever the saving code looks for it.
        If Me.Attached Then
          ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Text shown for the selected transaction. Bindings usually read this instead of the lookup
  ''' object itself.
  ''' </summary>
  Public ReadOnly Property CardTransactionManual_DisplayName As String
    Get
      ' Design mode returns a fixed marker, so no lookup load is ever triggered at design time.
      If Bootstrapper.isDesignMode Then
        Return "(DisplayName)"
      Else
        ' Reading the lookup property here can start the background load. The null-conditional
        ' yields Nothing until a lookup is present.
        Return CardTransactionManual_CardTransactionLK?.DisplayName
      End If
    End Get
  End Property

#End Region ' Scalar Field: CardTransactionManual


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.Debtor Debtor (L:tblCardTransaction.Debtor.0) 
'  ..xUserCode-User code (mname.Debtor.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "Debtor")>
  Public ReadOnly Property CardTransactionManual_Debtor As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The null-conditional makes the value Nullable. GetValueOrDefault then gives the default
        ' Guid when no lookup is loaded.
        Return (CardTransactionManual_CardTransactionLK?.Debtor).GetValueOrDefault()
      End If
    End Get
  End Property

  ''' <summary>
  ''' Label lookup order: the user hook first, then the shared text table.
  ''' </summary>
  Public ReadOnly Property CardTransactionManual_Debtor_Label As String
    Get
      Dim result As String = ""
      ' If UserGetLabelDsc returns True, its result is used as is. Otherwise
      ' EnsembleViewModel.GetTextString supplies the text from the column key and a readable
      ' caption.
      If Not Me.UserGetLabelDsc("CardTransactionManual_Debtor", result) Then result = EnsembleViewModel.GetTextString("Debtor", "Debtor")
      Return result
    End Get
  End Property

  ''' <summary>
  ''' Maps the hook's CheckVisibilityEnum to a Boolean. Hide gives False, Show gives True, Auto
  ''' applies the field's own rule, and any other value gives False.
  ''' </summary>
  Public ReadOnly Property CardTransactionManual_Debtor_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_Debtor")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          ' For Debtor both Auto branches return True, so under Auto it stays visible even before
          ' the lookup is loaded.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.TransDate TransDate (L:tblCardTransaction.TransDate.0) 
'  ..xUserCode-User code (mname.TransDate.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "TransDate")>
  Public ReadOnly Property CardTransactionManual_TransDate As DateTime
    Get
      If Bootstrapper.isDesignMode Then
        ' Design-time sample date only; it is never used at run time.
        Return CDate("01-Jan-2000")
      Else
        ' Gives DateTime.MinValue when no lookup is loaded, which the visibility rule below treats
        ' as empty.
        Return (CardTransactionManual_CardTransactionLK?.TransDate).GetValueOrDefault()
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransDate_Formatted As String
    Get
      Dim result As String = ""
      ' Used only when UserGetFormattedValue declines. The date is shown as a two-digit day, the
      ' current UI culture's abbreviated month name and a two-digit year.
      If Not Me.UserGetFormattedValue("CardTransactionManual_TransDate", result) Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CardTransactionManual_TransDate)
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransDate_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_TransDate", result) Then result = EnsembleViewModel.GetTextString("TransDate", "Trans Date")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransDate_Visible As Boolean
    Get
      ' Same mapping as the other visibility properties; only the Auto rule differs.
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_TransDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a missing date hides the field, including while the lookup is still
            ' loading and the value is MinValue. In edit modes the field stays visible.
            If CardTransactionManual_TransDate = DateTime.MinValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.TransValue TransValue (L:tblCardTransaction.TransValue.0) 
'  ..xUserCode-User code (mname.TransValue.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "TransValue")>
  Public ReadOnly Property CardTransactionManual_TransValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      Else
        ' Gives 0 when no lookup is loaded, so an unloaded row and a zero amount look the same to
        ' the visibility rule.
        Return (CardTransactionManual_CardTransactionLK?.TransValue).GetValueOrDefault()
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransValue_Formatted As String
    Get
      Dim result As String = ""
      ' "{0:c}" without a provider uses the thread's CurrentCulture, whereas the TransDate text
      ' uses CurrentUICulture. For example, 12.5 in an en-GB culture gives "£12.50".
      If Not Me.UserGetFormattedValue("CardTransactionManual_TransValue", result) Then result = String.Format("{0:c}", CardTransactionManual_TransValue)
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransValue_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_TransValue", result) Then result = EnsembleViewModel.GetTextString("TransValue", "Trans Value")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_TransValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a zero amount, or a lookup not yet loaded, hides the field. In any
            ' other mode it is always shown.
            If CardTransactionManual_TransValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.InvoiceTransID InvoiceTransID (L:tblCardTransaction.InvoiceTransID.0) 
'    ..xUserCode-User code (mname.InvoiceTransID.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "InvoiceTransID")>
  Public ReadOnly Property CardTransactionManual_InvoiceTransID As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' Default Guid until the lookup arrives, which matters to callers that compare this ID.
        Return (CardTransactionManual_CardTransactionLK?.InvoiceTransID).GetValueOrDefault()
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_InvoiceTransID_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_InvoiceTransID", result) Then result = EnsembleViewModel.GetTextString("InvoiceTransID", "Invoice Trans ID")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_InvoiceTransID_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_InvoiceTransID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Both Auto branches return True, so this field has no empty-value hiding under Auto.
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.CardTransRef CardTransRef (L:tblCardTransaction.CardTransRef.0) 
'  ..xUserCode-User code (mname.CardTransRef.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "CardTransRef", MaxLength:=100)>
  Public ReadOnly Property CardTransactionManual_CardTransRef As String
    Get
      ' Placeholder text keeps the designer from triggering a lookup load.
      If Bootstrapper.isDesignMode Then
        Return "(CardTransRef Value)"
      Else
        ' Returns Nothing, not an empty string, when no lookup is loaded.
        Return CardTransactionManual_CardTransactionLK?.CardTransRef
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_CardTransRef_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_CardTransRef", result) Then result = EnsembleViewModel.GetTextString("CardTransRef", "Card Trans Ref")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_CardTransRef_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_CardTransRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB's = treats Nothing and "" as equal for strings, so this hides the field both for
            ' an empty reference and for a lookup that has not loaded.
            If CardTransactionManual_CardTransRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.AuthorisationCode AuthorisationCode (L:tblCardTransaction.AuthorisationCode.0) 
'  ..xUserCode-User code (mname.AuthorisationCode.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "AuthorisationCode", MaxLength:=50)>
  Public ReadOnly Property CardTransactionManual_AuthorisationCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AuthorisationCode Value)"
      Else
        ' Passes the lookup's string through untouched, or Nothing without a lookup.
        Return CardTransactionManual_CardTransactionLK?.AuthorisationCode
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_AuthorisationCode_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_AuthorisationCode", result) Then result = EnsembleViewModel.GetTextString("AuthorisationCode", "Authorisation Code")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_AuthorisationCode_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_AuthorisationCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Empty or missing code hides the field in View mode only.
            If CardTransactionManual_AuthorisationCode = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.SecurityKey SecurityKey (L:tblCardTransaction.SecurityKey.0) 
'  ..xUserCode-User code (mname.SecurityKey.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "SecurityKey", MaxLength:=50)>
  Public ReadOnly Property CardTransactionManual_SecurityKey As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(SecurityKey Value)"
      Else
        ' The value comes straight from the lookup row and is not transformed here.
        Return CardTransactionManual_CardTransactionLK?.SecurityKey
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_SecurityKey_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_SecurityKey", result) Then result = EnsembleViewModel.GetTextString("SecurityKey", "Security Key")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_SecurityKey_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_SecurityKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Same empty test as the other string fields: Nothing or "" hides it under Auto in
            ' View mode.
            If CardTransactionManual_SecurityKey = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.CustomerRef CustomerRef (L:tblCardTransaction.CustomerRef.0) 
'  ..xUserCode-User code (mname.CustomerRef.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "CustomerRef", MaxLength:=50)>
  Public ReadOnly Property CardTransactionManual_CustomerRef As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CustomerRef Value)"
      Else
        ' Nothing until the lookup loads.
        Return CardTransactionManual_CardTransactionLK?.CustomerRef
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_CustomerRef_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_CustomerRef", result) Then result = EnsembleViewModel.GetTextString("CustomerRef", "Customer Ref")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_CustomerRef_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_CustomerRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty customer reference hides the field when viewing.
            If CardTransactionManual_CustomerRef = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.Last4Digits Last4Digits (L:tblCardTransaction.Last4Digits.0) 
'  ..xUserCode-User code (mname.Last4Digits.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "Last4Digits", MaxLength:=4)>
  Public ReadOnly Property CardTransactionManual_Last4Digits As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Last4Digits Value)"
      Else
        ' Whatever string the lookup holds is returned with no padding or check on its length.
        Return CardTransactionManual_CardTransactionLK?.Last4Digits
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_Last4Digits_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_Last4Digits", result) Then result = EnsembleViewModel.GetTextString("Last4Digits", "Last 4Digits")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_Last4Digits_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_Last4Digits")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A missing value, including an unloaded lookup, hides the field in View mode.
            If CardTransactionManual_Last4Digits = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.CardType CardType (L:tblCardTransaction.CardType.0) 
'  ..xUserCode-User code (mname.CardType.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "CardType", MaxLength:=50)>
  Public ReadOnly Property CardTransactionManual_CardType As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CardType Value)"
      Else
        ' Nothing until the lookup loads.
        Return CardTransactionManual_CardTransactionLK?.CardType
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_CardType_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_CardType", result) Then result = EnsembleViewModel.GetTextString("CardType", "Card Type")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_CardType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_CardType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when the lookup has no card type.
            If CardTransactionManual_CardType = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.Expires Expires (L:tblCardTransaction.Expires.0) 
'  ..xUserCode-User code (mname.Expires.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "Expires", MaxLength:=5)>
  Public ReadOnly Property CardTransactionManual_Expires As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Expires Value)"
      Else
        ' Returned as stored; no date parsing happens here.
        Return CardTransactionManual_CardTransactionLK?.Expires
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_Expires_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_Expires", result) Then result = EnsembleViewModel.GetTextString("Expires", "Expires")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_Expires_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_Expires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Hidden in View mode when empty or not yet loaded.
            If CardTransactionManual_Expires = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.Status Status (L:tblCardTransaction.Status.0) 
'  ..xUserCode-User code (mname.Status.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "Status", MaxLength:=1)>
  Public ReadOnly Property CardTransactionManual_Status As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Status Value)"
      Else
        ' Nothing until the lookup loads.
        Return CardTransactionManual_CardTransactionLK?.Status
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_Status_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_Status", result) Then result = EnsembleViewModel.GetTextString("Status", "Status")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_Status_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_Status")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' An empty status hides the field in View mode, but it stays shown while editing.
            If CardTransactionManual_Status = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.StatusDetail StatusDetail (L:tblCardTransaction.StatusDetail.0) 
'  ..xUserCode-User code (mname.StatusDetail.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "StatusDetail", MaxLength:=250)>
  Public ReadOnly Property CardTransactionManual_StatusDetail As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(StatusDetail Value)"
      Else
        ' Nothing without a lookup.
        Return CardTransactionManual_CardTransactionLK?.StatusDetail
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_StatusDetail_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_StatusDetail", result) Then result = EnsembleViewModel.GetTextString("StatusDetail", "Status Detail")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_StatusDetail_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_StatusDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Empty detail text hides the field when viewing.
            If CardTransactionManual_StatusDetail = "" Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.TransType TransType (L:tblCardTransaction.TransType.0) 
'  ..xUserCode-User code (mname.TransType.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "TransType")>
  Public ReadOnly Property CardTransactionManual_TransType As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' Gives 0 when no lookup is loaded, and the visibility rule below treats 0 as empty.
        Return (CardTransactionManual_CardTransactionLK?.TransType).GetValueOrDefault()
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransType_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_TransType", result) Then result = EnsembleViewModel.GetTextString("TransType", "Trans Type")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransType_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_TransType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a zero type, whether stored as zero or caused by a missing lookup,
            ' hides the field.
            If CardTransactionManual_TransType = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.TransNo TransNo (L:tblCardTransaction.TransNo.0) 
'  ..xUserCode-User code (mname.TransNo.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "TransNo")>
  Public ReadOnly Property CardTransactionManual_TransNo As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        ' 0 until the lookup arrives.
        Return (CardTransactionManual_CardTransactionLK?.TransNo).GetValueOrDefault()
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransNo_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_TransNo", result) Then result = EnsembleViewModel.GetTextString("TransNo", "Trans No")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_TransNo_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_TransNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A transaction number of 0 hides the field in View mode.
            If CardTransactionManual_TransNo = 0 Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.ParentCardTransaction ParentCardTransaction (L:tblCardTransaction.ParentCardTransaction.0) 
'  ..xUserCode-User code (mname.ParentCardTransaction.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "ParentCardTransaction")>
  Public ReadOnly Property CardTransactionManual_ParentCardTransaction As Guid?
    Get
      ' Unlike the Guid fields above, this property stays Nullable.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' There is no GetValueOrDefault here. The result is Nothing both when no lookup is loaded
        ' and when the row has no parent.
        Return CardTransactionManual_CardTransactionLK?.ParentCardTransaction
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_ParentCardTransaction_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_ParentCardTransaction", result) Then result = EnsembleViewModel.GetTextString("ParentCardTransaction", "Parent Card Transaction")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_ParentCardTransaction_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_ParentCardTransaction")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Under Auto in View mode, a missing parent hides the field. It stays visible in edit
            ' modes.
            If Not CardTransactionManual_ParentCardTransaction.HasValue Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


'   L:CardScheduleLine.tblCardScheduleLine.CardTransactionManual_CardTransactionLK.RefundedValue RefundedValue (L:tblCardTransaction.RefundedValue.0) 
'  ..xUserCode-User code (mname.RefundedValue.<gname>.xUserCode) 
  <VSEditor("tblCardTransaction", "RefundedValue")>
  Public ReadOnly Property CardTransactionManual_RefundedValue As Decimal
    Get
      If Bootstrapper.isDesignMode Then
        Return 1D
      Else
        ' 0 when no lookup is loaded.
        Return (CardTransactionManual_CardTransactionLK?.RefundedValue).GetValueOrDefault()
      End If
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_RefundedValue_Formatted As String
    Get
      Dim result As String = ""
      ' Formatted like TransValue, in the current culture's currency format unless the user hook
      ' supplies text.
      If Not Me.UserGetFormattedValue("CardTransactionManual_RefundedValue", result) Then result = String.Format("{0:c}", CardTransactionManual_RefundedValue)
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_RefundedValue_Label As String
    Get
      Dim result As String = ""
      If Not Me.UserGetLabelDsc("CardTransactionManual_RefundedValue", result) Then result = EnsembleViewModel.GetTextString("RefundedValue", "Refunded Value")
      Return result
    End Get
  End Property

  Public ReadOnly Property CardTransactionManual_RefundedValue_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("CardTransactionManual_RefundedValue")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A zero refunded amount hides the field in View mode. For example, a transaction with
            ' nothing refunded shows no refund row when viewed but does show one while editing.
            If CardTransactionManual_RefundedValue = 0D Then Return False
            Return True
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region ' Fields in Model


End Class
