' Wraps one SMS price lookup model for display. Each value property reads through to
' LKSMSPriceModel. Matching _Label, _Visible and, for Price, _Formatted properties let base-class
' user settings override captions, visibility and formatting before built-in defaults apply. When
' the design-mode flag is set or no model is assigned, value properties return fixed sample
' values, so bindings never dereference a null model. GetItem fills the model from the server, and
' DisplayName and AbbrvDsc fall back to SMSPriceDsc.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKSMSPriceViewModel
  Inherits LKBaseViewModel
  Implements ILKSMSPriceViewModel

  ''' <summary>
  ''' Backing model for every value property below; set by GetItem or by the owning collection, and
  ''' Nothing until then.
  ''' </summary>
  Public Property LKSMSPriceModel As LKSMSPriceModel Implements ILKSMSPriceViewModel.LKSMSPriceModel

  Public Overrides ReadOnly Property ID() As System.Guid Implements ILKBaseViewModel.ID
    Get
      If Bootstrapper.isDesignMode OrElse Me.LKSMSPriceModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Return Me.LKSMSPriceModel.ID
    End Get
  End Property
#Region "Properties"

#Region "SMSPrice"

  Public ReadOnly Property SMSPrice_Label() As String
    Get
      Dim LabelValue As String = ""
      ' When UserGetLabelDsc returns True, LabelValue is returned as it stands after that call;
      ' otherwise it is replaced by the language string for the key.
      If Not MyBase.UserGetLabelDsc("SMSPrice", LabelValue) Then
        LabelValue = Language.GetLanguageString("SMSPrice", "SMSPrice")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property SMSPrice_Visible() As Boolean
    Get
      ' Default and any unlisted value hide the field, while ForceVisible and Normal show it;
      ' unlike SMSPriceDsc, NoOfTexts and Price, Normal here does not depend on the field's value.
      Select Case MyBase.UserCodeCheckVisibility("SMSPrice")
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "SMSPriceDsc"

  Public ReadOnly Property SMSPriceDsc() As String Implements ILKSMSPriceViewModel.SMSPriceDsc
    Get
      If Bootstrapper.isDesignMode OrElse Me.LKSMSPriceModel Is Nothing Then Return "(SMSPriceDsc Value)"
      Return Me.LKSMSPriceModel.SMSPriceDsc
    End Get
  End Property

  Public ReadOnly Property SMSPriceDsc_Label() As String
    Get
      Dim LabelValue As String = ""
      If Not MyBase.UserGetLabelDsc("SMSPriceDsc", LabelValue) Then
        LabelValue = Language.GetLanguageString("SMSPriceDsc", "SMSPrice")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property SMSPriceDsc_Visible() As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("SMSPriceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          ' Under Normal an empty description hides the field; in VB, Nothing = "" is True, so a
          ' null description is hidden as well, while ForceVisible shows it regardless.
          If Me.SMSPriceDsc = "" Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "NoOfTexts"

  Public ReadOnly Property NoOfTexts() As Integer Implements ILKSMSPriceViewModel.NoOfTexts
    Get
      ' Design mode or a missing model yields 1, so NoOfTexts_Visible stays true under Normal,
      ' because it hides only on 0.
      If Bootstrapper.isDesignMode OrElse Me.LKSMSPriceModel Is Nothing Then Return 1
      Return Me.LKSMSPriceModel.NoOfTexts
    End Get
  End Property

  Public ReadOnly Property NoOfTexts_Label() As String
    Get
      Dim LabelValue As String = ""
      If Not MyBase.UserGetLabelDsc("NoOfTexts", LabelValue) Then
        LabelValue = Language.GetLanguageString("NoOfTexts", "No Of Texts")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property NoOfTexts_Visible() As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("NoOfTexts")
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          ' Zero counts as no value: under Normal, NoOfTexts 0 hides the field and 3 shows it.
          If Me.NoOfTexts = 0 Then
            Return False
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

#Region "Price"

  Public ReadOnly Property Price() As Decimal Implements ILKSMSPriceViewModel.Price
    Get
      If Bootstrapper.isDesignMode OrElse Me.LKSMSPriceModel Is Nothing Then Return 1
      Return Me.LKSMSPriceModel.Price
    End Get
  End Property

  Public ReadOnly Property Price_Formatted() As String
    Get
      Dim FormatString As String = ""
      ' A user format result is used when UserGetFormattedValue returns True; otherwise Price is
      ' formatted with the current culture's currency pattern.
      If Not MyBase.UserGetFormattedValue("Price", FormatString) Then
        FormatString = String.Format("{0:c}", Me.Price)
      End If
      Return FormatString
    End Get
  End Property

  Public ReadOnly Property Price_Label() As String
    Get
      Dim LabelValue As String = ""
      If Not MyBase.UserGetLabelDsc("Price", LabelValue) Then
        LabelValue = Language.GetLanguageString("Price", "Price")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property Price_Visible() As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Price")
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          ' Normal hides only a zero price; a negative price such as -2 is non-zero and stays
          ' visible.
          If Me.Price = 0 Then
            Return False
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

  Public Overrides ReadOnly Property Archive As Boolean Implements ILKBaseViewModel.Archive
    Get
      ' Without a model the item counts as not archived, so filters that drop archived items keep
      ' it.
      If Bootstrapper.isDesignMode OrElse Me.LKSMSPriceModel Is Nothing Then Return False
      Return Me.LKSMSPriceModel.Archive
    End Get
  End Property

  Public ReadOnly Property Archive_Label() As String
    Get
      Dim LabelValue As String = ""
      If Not MyBase.UserGetLabelDsc("Archive", LabelValue) Then
        LabelValue = Language.GetLanguageString("Archive", "Archive")
      End If
      Return LabelValue
    End Get
  End Property

  Public ReadOnly Property Archive_Visible() As Boolean
    Get
      Select Case MyBase.UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Normal
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Overrides ReadOnly Property AbbrvDsc As String
    Get
      ' A non-empty base abbreviation wins; otherwise one is derived from DisplayName, which may
      ' itself fall back to SMSPriceDsc.
      Dim XX = Me.GetAbbrv
      If XX = "" Then
        XX = CoreFunctions.GetAbbreviation(Me.DisplayName)
      End If
      Return XX
    End Get
  End Property

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' An empty base display name falls back to the description, so in design mode this yields
      ' "(SMSPriceDsc Value)".
      Dim XX = Me.GetDisplayName
      If XX = "" Then
        XX = Me.SMSPriceDsc
      End If
      Return XX
    End Get
  End Property

  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim LKSMSPriceProxy As New SMSPriceProxy
    Dim GetResults = Await LKSMSPriceProxy.SMSPriceLookupItemAsync(ID, False)
    ' On failure the converted reply is returned and LKSMSPriceModel keeps its previous value.
    If Not GetResults.Success Then
      Return GetResults.ToServerReplyContext
    End If
    ' Only a successful lookup replaces the model, and success returns a new empty
    ' ServerReplyContext.
    Me.LKSMSPriceModel = GetResults.Model
    Return New ServerReplyContext
  End Function

End Class
