' Wraps one task result model for UI binding, exposing each model field as a value property, a
' _Label property and a _Visible property. Value properties return placeholders in design mode or
' while no model is set, so they never dereference a missing model. Labels prefer a user-defined
' text from UserGetLabelDsc and otherwise fall back to the language table with an English default.
' Visibility follows UserCodeCheckVisibility, and an unspecified rule is settled per field.
' EnsureItemLoadedAsync fills the model once through the task result proxy, and the model setter
' then raises the change notification.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTaskResultViewModel
  Inherits LKBaseViewModel
  Implements ILKTaskResultViewModel

#Region "Current Model"

  ''' <summary>
  ''' The model is kept in the inherited LKBaseModel storage, so base class members work on the same
  ''' object. The getter returns that storage as an LKTaskResultModel.
  ''' </summary>
  Public Property LKTaskResultModel As LKTaskResultModel Implements ILKTaskResultViewModel.LKTaskResultModel
    Get
      Return LKBaseModel
    End Get
    Set(value As LKTaskResultModel)
      LKBaseModel = value
      ' Only the name LKTaskResultModel is announced here. The value, label and visibility
      ' properties are not raised one by one when the model is replaced.
      RaisePropertyChanged("LKTaskResultModel")
    End Set
  End Property

#End Region

#Region "Model Properties"

  Public ReadOnly Overrides Property ID As System.Guid
    Get
      ' In design mode, or with no model, the ID is the all-zero Guid rather than an exception.
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      Return LKTaskResultModel.ID
    End Get
  End Property

  Public ReadOnly Property TaskResult_Label() As String
    Get
      Dim Label As String = ""
      ' UserGetLabelDsc fills Label by reference and returns True when a user label exists.
      ' Otherwise the language string keyed "TaskResult" is used, with "Task Result" as its
      ' default, so the label is never left blank.
      If UserGetLabelDsc("TaskResult", Label) = False Then Label = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
      Return Label
    End Get
  End Property

  Public ReadOnly Property TaskResult_Visible() As Boolean
    Get
      ' Hide gives False and Show gives True. Notspecified gives True here because this entry has
      ' no backing value to test. Any other enum value gives False.
      Select Case UserCodeCheckVisibility("TaskResult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TaskResultDsc As String Implements ILKTaskResultViewModel.TaskResultDsc
    Get
      ' The placeholder text lets designers see a filled field. It also makes
      ' TaskResultDsc_Visible and DisplayName treat the field as non-empty when there is no model.
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return "(TaskResultDsc Value)"
      End If

      Return LKTaskResultModel.TaskResultDsc
    End Get
  End Property

  Public ReadOnly Property TaskResultDsc_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("TaskResultDsc", Label) = False Then Label = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
      Return Label
    End Get
  End Property

  Public ReadOnly Property TaskResultDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TaskResultDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When no rule is set, the field shows only if the description is non-empty. In VB a
          ' Nothing string also compares equal to "", so a null description hides the field too.
          If TaskResultDsc = "" Then Return False Else Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property TaskResultFullDsc As String Implements ILKTaskResultViewModel.TaskResultFullDsc
    Get
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return "(TaskResultFullDsc Value)"
      End If

      Return LKTaskResultModel.TaskResultFullDsc
    End Get
  End Property

  Public ReadOnly Property TaskResultFullDsc_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("TaskResultFullDsc", Label) = False Then Label = XperiosLanguage.GetLanguageString("TaskResultFullDsc", "Task Result Full")
      Return Label
    End Get
  End Property

  Public ReadOnly Property TaskResultFullDsc_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TaskResultFullDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' This follows the same unspecified rule as TaskResultDsc_Visible: an empty or Nothing
          ' full description hides the field.
          If TaskResultFullDsc = "" Then Return False Else Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property MarkAsDelivered As Boolean Implements ILKTaskResultViewModel.MarkAsDelivered
    Get
      ' Without a model every boolean flag reads False, but its _Visible property still shows it
      ' when no rule is set.
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return False
      End If

      Return LKTaskResultModel.MarkAsDelivered
    End Get
  End Property

  Public ReadOnly Property MarkAsDelivered_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("MarkAsDelivered", Label) = False Then Label = XperiosLanguage.GetLanguageString("MarkAsDelivered", "Mark As Delivered")
      Return Label
    End Get
  End Property

  Public ReadOnly Property MarkAsDelivered_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("MarkAsDelivered")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Boolean fields are not tested for a value under Notspecified, so a False flag stays
          ' visible.
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property PayTeacher As Boolean Implements ILKTaskResultViewModel.PayTeacher
    Get
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return False
      End If

      Return LKTaskResultModel.PayTeacher
    End Get
  End Property

  Public ReadOnly Property PayTeacher_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("PayTeacher", Label) = False Then Label = XperiosLanguage.GetLanguageString("PayTeacher", "Pay Teacher")
      Return Label
    End Get
  End Property

  Public ReadOnly Property PayTeacher_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("PayTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ChargeCustomer As Boolean Implements ILKTaskResultViewModel.ChargeCustomer
    Get
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return False
      End If

      Return LKTaskResultModel.ChargeCustomer
    End Get
  End Property

  Public ReadOnly Property ChargeCustomer_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("ChargeCustomer", Label) = False Then Label = XperiosLanguage.GetLanguageString("ChargeCustomer", "Charge Customer")
      Return Label
    End Get
  End Property

  Public ReadOnly Property ChargeCustomer_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ChargeCustomer")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property MakeupRequired As Boolean Implements ILKTaskResultViewModel.MakeupRequired
    Get
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return False
      End If

      Return LKTaskResultModel.MakeupRequired
    End Get
  End Property

  Public ReadOnly Property MakeupRequired_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("MakeupRequired", Label) = False Then Label = XperiosLanguage.GetLanguageString("MakeupRequired", "Makeup Required")
      Return Label
    End Get
  End Property

  Public ReadOnly Property MakeupRequired_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("MakeupRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ColourHex As String Implements ILKTaskResultViewModel.ColourHex
    Get
      ' In design mode this returns text that is not a colour. Bindings that need a real colour
      ' should use ColourHexResolved.
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return "(ColourHex Value)"
      End If

      Return LKTaskResultModel.ColourHex
    End Get
  End Property

  Public ReadOnly Property ColourHex_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("ColourHex", Label) = False Then Label = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
      Return Label
    End Get
  End Property

  Public ReadOnly Property ColourHex_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("ColourHex")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When no rule is set, the colour field shows only if a hex string is present.
          If ColourHex = "" Then Return False Else Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property AvailableOnline As Boolean Implements ILKTaskResultViewModel.AvailableOnline
    Get
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return False
      End If

      Return LKTaskResultModel.AvailableOnline
    End Get
  End Property

  Public ReadOnly Property AvailableOnline_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("AvailableOnline", Label) = False Then Label = XperiosLanguage.GetLanguageString("AvailableOnline", "Available Online")
      Return Label
    End Get
  End Property

  Public ReadOnly Property AvailableOnline_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("AvailableOnline")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property RegisterKey As System.Nullable(Of System.Guid) Implements ILKTaskResultViewModel.RegisterKey
    Get
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        ' With no model this returns the all-zero Guid, not Nothing, so the key has a value in
        ' that case.
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If

      ' A key stored on the model is returned as is. A model without a key falls through and
      ' yields an empty nullable.
      If LKTaskResultModel IsNot Nothing Then If LKTaskResultModel.RegisterKey IsNot Nothing Then Return LKTaskResultModel.RegisterKey

      Return Nothing
    End Get
  End Property

  Public ReadOnly Property RegisterKey_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("RegisterKey", Label) = False Then Label = XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
      Return Label
    End Get
  End Property

  Public ReadOnly Property RegisterKey_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("RegisterKey")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' When no rule is set, the field shows only if the key has a value. Because of the
          ' fallback above, a view model with no model shows the zero Guid, while a loaded model
          ' with no key hides it.
          If RegisterKey Is Nothing Then Return False Else Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This overrides the base Archive flag so that it reads the task result model, and it is False
  ''' when there is no model.
  ''' </summary>
  Public ReadOnly Overrides Property Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing Then
        Return False
      End If

      Return LKTaskResultModel.Archive
    End Get
  End Property

  Public ReadOnly Property Archive_Label() As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("Archive", Label) = False Then Label = XperiosLanguage.GetLanguageString("Archive", "Archive")
      Return Label
    End Get
  End Property

  Public ReadOnly Property Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True

        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region

  Public Overrides ReadOnly Property DisplayName As String
    Get
      ' The base display name wins when it is non-empty. Otherwise the description is used, which
      ' is the placeholder "(TaskResultDsc Value)" when no model is loaded.
      Dim DispName = GetDisplayName()
      If DispName = "" Then DispName = TaskResultDsc
      Return DispName
    End Get
  End Property

  Public ReadOnly Property ColourHexResolved As String
    Get
      ' "#FF000000" is opaque black in ARGB hex. It covers design mode, a missing model and an
      ' empty or Nothing colour, so a binding always receives a parseable colour string. For
      ' example, a model with ColourHex "" yields "#FF000000", while "#FF336699" passes through
      ' unchanged.
      If Bootstrapper.IsDesignMode OrElse LKTaskResultModel Is Nothing OrElse Me.ColourHex = "" Then Return "#FF000000"
      Return Me.ColourHex
    End Get
  End Property

#Region "ILKTaskResultViewModel"

  ''' <summary>
  ''' This loads lazily. If any model is already set, it returns a new ServerReplyContext at once
  ''' without calling the server, even when that model's ID differs from the ID argument.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
    If Me.LKTaskResultModel IsNot Nothing Then Return New ServerReplyContext()
    ' The lookup goes through a fresh TaskResultProxy each time. Its result carries Success, Model
    ' and a conversion to ServerReplyContext.
    Dim friamodel = Await New DataProxy.TaskResultProxy().TaskResultLookupItemAsync(ID)
    ' On failure the proxy's reply is passed back as a ServerReplyContext and the model stays
    ' Nothing, so a later call tries the lookup again.
    If Not friamodel.Success Then Return friamodel.ToServerReplyContext
    ' The model is assigned through the property rather than the base storage so that the
    ' LKTaskResultModel change notification fires.
    Me.LKTaskResultModel = friamodel.Model
    Return New ServerReplyContext()
  End Function

#End Region

End Class
