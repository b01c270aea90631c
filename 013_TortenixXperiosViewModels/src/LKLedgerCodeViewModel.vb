' Wraps one ledger code lookup model for binding, exposing its fields alongside a label,
' visibility flag and, for the type, display text for each. Every field getter reads through
' LKLedgerCodeModel and returns fixed sample values in design mode or when no model is set, so
' bindings never touch a missing model. Labels, visibility and formatted text first ask the
' user-level helpers by field key and fall back to built-in rules only when those decline.
' EnsureItemLoadedAsync fills the model on demand through LedgerCodeProxy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
'''  Overrides and extends the minimal model
''' </summary>
Public Class LKLedgerCodeViewModel
  Inherits LKBaseViewModel
  Implements ILKLedgerCodeViewModel

#Region "Opening"

#Region "Core Properties"

  ''' <summary>
  ''' The model is stored in the base class's LKBaseModel, so this property and base members share
  ''' one instance; setting it raises change notification under this property's name.
  ''' </summary>
  Public Overloads Property LKLedgerCodeModel As LKLedgerCodeModel Implements ILKLedgerCodeViewModel.LKLedgerCodeModel
    Get
      Return LKBaseModel
    End Get
    Set(ByVal Value As LKLedgerCodeModel)
      LKBaseModel = Value
      RaisePropertyChanged("LKLedgerCodeModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' Design mode and a missing model both yield a fixed ID instead of reading the model.
      If Bootstrapper.IsDesignMode OrElse LKLedgerCodeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return LKLedgerCodeModel.ID
    End Get
  End Property

#End Region

  Public ReadOnly Property LedgerCode_Label As String
    Get
      Dim Value As String = ""
      ' UserGetLabelDsc supplies Value when it returns True; otherwise the label comes from
      ' XperiosLanguage under the same key, so a user override always wins.
      If UserGetLabelDsc("LedgerCode", Value) = False Then Value = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
      Return Value
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Visible As Boolean
    Get
      ' A Hide or Show setting is final; Notspecified applies this field's own default, here
      ' always visible; any other setting hides the field.
      Select Case UserCodeCheckVisibility("LedgerCode")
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

  Public ReadOnly Property LedgerCodeDsc As String Implements ILKLedgerCodeViewModel.LedgerCodeDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKLedgerCodeModel Is Nothing Then Return "(LedgerCodeDsc Value)"
      Return LKLedgerCodeModel.LedgerCodeDsc
    End Get
  End Property

  Public ReadOnly Property LedgerCodeDsc_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("LedgerCodeDsc", Value) = False Then Value = XperiosLanguage.GetLanguageString("LedgerCodeDsc", "Ledger Code")
      Return Value
    End Get
  End Property

  Public ReadOnly Property LedgerCodeDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no user setting, the description is shown only when it is non-empty.
          If LedgerCodeDsc = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property LedgerCodeRef As String Implements ILKLedgerCodeViewModel.LedgerCodeRef
    Get
      If Bootstrapper.IsDesignMode OrElse LKLedgerCodeModel Is Nothing Then Return "(LedgerCodeRef Value)"
      Return LKLedgerCodeModel.LedgerCodeRef
    End Get
  End Property

  Public ReadOnly Property LedgerCodeRef_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("LedgerCodeRef", Value) = False Then Value = XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
      Return Value
    End Get
  End Property

  Public ReadOnly Property LedgerCodeRef_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCodeRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no user setting, the reference is shown only when it is non-empty.
          If LedgerCodeRef = "" Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property LedgerCodeType As Integer Implements ILKLedgerCodeViewModel.LedgerCodeType
    Get
      ' 10 is the Asset code below, so the designer shows "Asset".
      If Bootstrapper.IsDesignMode OrElse LKLedgerCodeModel Is Nothing Then Return 10
      Return LKLedgerCodeModel.LedgerCodeType
    End Get
  End Property

  Public ReadOnly Property LedgerCodeType_Formatted As String
    Get
      Dim Value As String = ""
      ' A user-supplied formatted value takes priority; otherwise the code maps 10 to "Asset", 60
      ' to "Income" and anything else, such as 0, to an empty string.
      If UserGetFormattedValue("LedgerCodeType", Value) = False Then
        Select Case LedgerCodeType
          Case 10
            Value = "Asset"
          Case 60
            Value = "Income"
          Case Else
            Value = ""
        End Select
      End If
      Return Value
    End Get
  End Property

  Public ReadOnly Property LedgerCodeType_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("LedgerCodeType", Value) = False Then Value = XperiosLanguage.GetLanguageString("LedgerCodeType", "Ledger Code Type")
      Return Value
    End Get
  End Property

  Public ReadOnly Property LedgerCodeType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCodeType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' With no user setting, a type of 0 hides the field; 10 or 60 shows it.
          If LedgerCodeType = 0 Then Return False Else Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' These two flags govern the individual Asset and Income options and default to visible when the
  ''' user setting is Notspecified.
  ''' </summary>
  Public ReadOnly Property LedgerCodeType_Asset_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCodeType_Asset")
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

  Public ReadOnly Property LedgerCodeType_Income_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCodeType_Income")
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


  Public Overrides ReadOnly Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode OrElse LKLedgerCodeModel Is Nothing Then Return False
      Return LKLedgerCodeModel.Archive
    End Get
  End Property

  Public ReadOnly Property Archive_Label As String
    Get
      Dim Value As String = ""
      If UserGetLabelDsc("Archive", Value) = False Then Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
      Return Value
    End Get
  End Property

  Public ReadOnly Property Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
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

  Public Overrides ReadOnly Property DisplayName As String
    Get
      Dim Value As String = GetDisplayName()
      ' A blank display name from GetDisplayName falls back to the description, for example "Cash
      ' at Bank".
      If Value = "" Then Value = LedgerCodeDsc
      Return Value
    End Get
  End Property

  ''' <summary>
  ''' Fetches the item only when no model is set yet; if a model is already present, ID is ignored
  ''' and no call is made. A failed fetch returns the proxy's reply as a ServerReplyContext and
  ''' leaves the model unset, while success or an existing model returns a new ServerReplyContext.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    If LKLedgerCodeModel Is Nothing Then
      Dim RP = Await New LedgerCodeProxy().LedgerCodeLookupItemAsync(ID)
      If RP.Success = False Then Return RP.ToServerReplyContext()
      ' Assigning through the property raises change notification so bound fields re-read.
      LKLedgerCodeModel = RP.Model
    End If
    Return New ServerReplyContext()
  End Function


#End Region

End Class
