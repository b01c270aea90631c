' Presents one activity-rate-charge lookup record to the UI as bindable read-only properties, most
' fields with a companion _Label and _Visible property and money fields also with a _Formatted
' one. Every value getter reads from LKActivityRateChargeModel, which is the base class's
' LKBaseModel cast to this model type, so the model is state shared with LKBaseViewModel. In
' design mode or before a model is set, Guid getters return an all-zero Guid and numeric getters
' return 1. Labels and visibility first ask the base class's user hooks and fall back to language
' strings or fixed rules. EnsureItemLoadedAsync fills the model from the data proxy when none is
' set yet, and every other property depends on that having happened.
Imports Tortenix.Xperios.Core

''' <summary>
''' Holds no fields of its own; all record data lives in the inherited LKBaseModel, and the
''' properties below are derived on each read, not cached.
''' </summary>
Public Class LKActivityRateChargeViewModel
  Inherits LKBaseViewModel
  Implements ILKActivityRateChargeViewModel

#Region "ViewModel Properties"

  ''' <summary>
  ''' Typed view of the inherited LKBaseModel. CType returns Nothing when the base holds Nothing,
  ''' but throws InvalidCastException if the base holds a model of a different type.
  ''' </summary>
  Public Property LKActivityRateChargeModel As Models.LKActivityRateChargeModel Implements ILKActivityRateChargeViewModel.LKActivityRateChargeModel
    Get
      Return CType(LKBaseModel, Models.LKActivityRateChargeModel)
    End Get
    Set(value As Models.LKActivityRateChargeModel)
      LKBaseModel = value
      ' Only this property's name is raised here, so views bound to ID, Charge and the other
      ' derived properties get no notification from this setter.
      RaisePropertyChanged("LKActivityRateChargeModel")
    End Set
  End Property

  Public Overrides ReadOnly Property ID As Guid
    Get
      ' The design-mode check comes first, so the designer never touches the model; the Nothing
      ' check covers the time before EnsureItemLoadedAsync has set one.
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKActivityRateChargeModel.ID
      End If
    End Get
  End Property

  ''' <summary>
  ''' Label for the record as a whole; there is no matching value property, only this label and
  ''' ActivityRateCharge_Visible.
  ''' </summary>
  Public ReadOnly Property ActivityRateCharge_Label As String
    Get
      Dim strLabel As String = ""
      ' UserGetLabelDsc gets strLabel by name, and this getter returns whatever it leaves there
      ' when it reports True. On False, the language table is asked for the key with the English
      ' text as its default.
      If UserGetLabelDsc("ActivityRateCharge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("ActivityRateCharge", "Activity Rate Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property ActivityRateCharge_Visible As Boolean
    Get
      Dim visible As Boolean
      ' Hide gives False; Show gives True; Notspecified gives True here, because this entry has no
      ' value to test; any other enum value falls to Case Else and hides.
      Select Case UserCodeCheckVisibility("ActivityRateCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = True
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Key of the related activity rate, passed straight through from the model; an all-zero Guid is
  ''' returned when there is no model or in design mode.
  ''' </summary>
  Public ReadOnly Property ActivityRate As Guid Implements ILKActivityRateChargeViewModel.ActivityRate
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKActivityRateChargeModel.ActivityRate
      End If
    End Get
  End Property
  Public ReadOnly Property ActivityRate_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("ActivityRate", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property ActivityRate_Visible As Boolean
    Get
      Dim visible As Boolean
      ' Same mapping as ActivityRateCharge_Visible: a Guid field has no zero test, so Notspecified
      ' shows it.
      Select Case UserCodeCheckVisibility("ActivityRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = True
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Key of the academic year the charge applies to; same fallback as ActivityRate.
  ''' </summary>
  Public ReadOnly Property AcademicYear As Guid Implements ILKActivityRateChargeViewModel.AcademicYear
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return LKActivityRateChargeModel.AcademicYear
      End If
    End Get
  End Property
  Public ReadOnly Property AcademicYear_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("AcademicYear", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property AcademicYear_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = True
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Returns 1 rather than 0 when there is no model or in design mode. With the nonzero tests in
  ''' the _Visible getters, this keeps the field shown under Notspecified; for example,
  ''' Charge_Visible evaluates 1 &lt;&gt; 0 = True.
  ''' </summary>
  Public ReadOnly Property Charge As Decimal Implements ILKActivityRateChargeViewModel.Charge
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.Charge
      End If
    End Get
  End Property
  ''' <summary>
  ''' A user-supplied formatted string wins when UserGetFormattedValue returns True. Otherwise
  ''' "{0:c}" formats with the current culture's currency pattern, so 12.5 under en-GB becomes
  ''' "£12.50" and under en-US "$12.50". With no model, the design value 1 gives "£1.00".
  ''' </summary>
  Public ReadOnly Property Charge_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("Charge", strValue) = False Then
        Return String.Format("{0:c}", Charge)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property Charge_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Charge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Charge", "Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Charge_Visible As Boolean
    Get
      Dim visible As Boolean
      ' Unlike the label-only and Guid fields, numeric fields under Notspecified are shown only
      ' when their value is nonzero.
      Select Case UserCodeCheckVisibility("Charge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Example: Charge 0 hides the field, 0.01 shows it, and a negative charge such as -5 also
        ' shows it, because only exact zero is tested.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = Charge <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Passed through from the model, with the same design and no-model value of 1 as Charge.
  ''' </summary>
  Public ReadOnly Property BreakStartCharge As Decimal Implements ILKActivityRateChargeViewModel.BreakStartCharge
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.BreakStartCharge
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same override-then-currency path as Charge_Formatted, keyed "BreakStartCharge".
  ''' </summary>
  Public ReadOnly Property BreakStartCharge_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("BreakStartCharge", strValue) = False Then
        Return String.Format("{0:c}", BreakStartCharge)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property BreakStartCharge_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("BreakStartCharge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("BreakStartCharge", "Break Start Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property BreakStartCharge_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("BreakStartCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when BreakStartCharge is exactly 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = BreakStartCharge <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Money value passed through from the model; 1 when there is none.
  ''' </summary>
  Public ReadOnly Property DepositCharge As Decimal Implements ILKActivityRateChargeViewModel.DepositCharge
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.DepositCharge
      End If
    End Get
  End Property
  ''' <summary>
  ''' Formatted by the user hook if it answers; otherwise "{0:c}", so 250 shows as "$250.00" under
  ''' en-US.
  ''' </summary>
  Public ReadOnly Property DepositCharge_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("DepositCharge", strValue) = False Then
        Return String.Format("{0:c}", DepositCharge)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property DepositCharge_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("DepositCharge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("DepositCharge", "Deposit Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property DepositCharge_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("DepositCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when DepositCharge is exactly 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = DepositCharge <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Money value passed through from the model; 1 when there is none.
  ''' </summary>
  Public ReadOnly Property DeliveryCharge As Decimal Implements ILKActivityRateChargeViewModel.DeliveryCharge
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.DeliveryCharge
      End If
    End Get
  End Property
  Public ReadOnly Property DeliveryCharge_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("DeliveryCharge", strValue) = False Then
        ' Same fallback as the other charges: current-culture currency text of DeliveryCharge.
        Return String.Format("{0:c}", DeliveryCharge)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property DeliveryCharge_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("DeliveryCharge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property DeliveryCharge_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("DeliveryCharge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when DeliveryCharge is exactly 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = DeliveryCharge <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Integer limit with no _Formatted companion; the view shows the raw number.
  ''' </summary>
  Public ReadOnly Property Band1UpperLimit As Integer Implements ILKActivityRateChargeViewModel.Band1UpperLimit
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.Band1UpperLimit
      End If
    End Get
  End Property
  Public ReadOnly Property Band1UpperLimit_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Band1UpperLimit", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Band1UpperLimit", "Band 1 Upper Limit")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Band1UpperLimit_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("Band1UpperLimit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Integer test: a limit of 0 is hidden under Notspecified, 1 or more (or negative) is
        ' shown.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = Band1UpperLimit <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Integer passed through from the model; 1 when there is none or in design mode.
  ''' </summary>
  Public ReadOnly Property Band2UpperLimit As Integer Implements ILKActivityRateChargeViewModel.Band2UpperLimit
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.Band2UpperLimit
      End If
    End Get
  End Property
  Public ReadOnly Property Band2UpperLimit_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Band2UpperLimit", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Band2UpperLimit", "Band 2 Upper Limit")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Band2UpperLimit_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("Band2UpperLimit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when Band2UpperLimit is 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = Band2UpperLimit <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Integer passed through from the model; 1 when there is none or in design mode.
  ''' </summary>
  Public ReadOnly Property Band3UpperLimit As Integer Implements ILKActivityRateChargeViewModel.Band3UpperLimit
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.Band3UpperLimit
      End If
    End Get
  End Property
  Public ReadOnly Property Band3UpperLimit_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Band3UpperLimit", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Band3UpperLimit", "Band 3 Upper Limit")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Band3UpperLimit_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("Band3UpperLimit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when Band3UpperLimit is 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = Band3UpperLimit <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Money value passed through from the model; 1 when there is none.
  ''' </summary>
  Public ReadOnly Property Band2Charge As Decimal Implements ILKActivityRateChargeViewModel.Band2Charge
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.Band2Charge
      End If
    End Get
  End Property
  Public ReadOnly Property Band2Charge_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("Band2Charge", strValue) = False Then
        ' Example: Band2Charge 3.75 under en-GB gives "£3.75" when no user format is supplied.
        Return String.Format("{0:c}", Band2Charge)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property Band2Charge_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Band2Charge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Band2Charge", "Band 2 Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Band2Charge_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("Band2Charge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when Band2Charge is exactly 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = Band2Charge <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Money value passed through from the model; 1 when there is none.
  ''' </summary>
  Public ReadOnly Property Band3Charge As Decimal Implements ILKActivityRateChargeViewModel.Band3Charge
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.Band3Charge
      End If
    End Get
  End Property
  Public ReadOnly Property Band3Charge_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("Band3Charge", strValue) = False Then
        ' Current-culture currency text of Band3Charge when the user hook returns False.
        Return String.Format("{0:c}", Band3Charge)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property Band3Charge_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Band3Charge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Band3Charge", "Band 3 Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Band3Charge_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("Band3Charge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when Band3Charge is exactly 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = Band3Charge <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

  ''' <summary>
  ''' Money value passed through from the model; 1 when there is none.
  ''' </summary>
  Public ReadOnly Property Band4Charge As Decimal Implements ILKActivityRateChargeViewModel.Band4Charge
    Get
      If Bootstrapper.IsDesignMode OrElse LKActivityRateChargeModel Is Nothing Then
        Return 1
      Else
        Return LKActivityRateChargeModel.Band4Charge
      End If
    End Get
  End Property
  Public ReadOnly Property Band4Charge_Formatted As String
    Get
      Dim strValue As String = ""
      If UserGetFormattedValue("Band4Charge", strValue) = False Then
        ' Current-culture currency text of Band4Charge when the user hook returns False.
        Return String.Format("{0:c}", Band4Charge)
      End If
      Return strValue
    End Get
  End Property
  Public ReadOnly Property Band4Charge_Label As String
    Get
      Dim strLabel As String = ""
      If UserGetLabelDsc("Band4Charge", strLabel) = False Then
        strLabel = XperiosLanguage.GetLanguageString("Band4Charge", "Band 4 Charge")
      End If
      Return strLabel
    End Get
  End Property
  Public ReadOnly Property Band4Charge_Visible As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("Band4Charge")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : visible = True
        ' Hidden under Notspecified only when Band4Charge is exactly 0.
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : visible = Band4Charge <> 0
        Case Else : visible = False
      End Select
      Return visible
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Delegates entirely to the base class's GetDisplayName; nothing in this class feeds it
  ''' directly.
  ''' </summary>
  Public Overrides ReadOnly Property DisplayName As String
    Get
      Return MyBase.GetDisplayName()
    End Get
  End Property

#Region "Methods"

  ''' <summary>
  ''' The item is only 'loaded' if it has not already been 'read'.
  ''' The return context indicates Success if the item is already loaded
  ''' or has been loaded successfully.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    ' The test is only whether a model exists, not whether it matches the ID argument. After one
    ' record is loaded, a call with a different ID returns a new context and leaves the first
    ' record in place.
    If LKActivityRateChargeModel Is Nothing Then
      ' A new proxy instance is created for each load; the lookup is awaited, so the model is set
      ' on the continuation after the server replies.
      Dim cxt = Await New DataProxy.ActivityRateChargeProxy().ActivityRateChargeLookupItemAsync(ID)
      ' On failure the model stays Nothing and the proxy's failure is converted and returned, so a
      ' later call will try the lookup again.
      If cxt.Success = False Then
        Return cxt.ToServerReplyContext
      Else
        ' Assigning through the property rather than LKBaseModel directly also raises
        ' PropertyChanged for LKActivityRateChargeModel.
        LKActivityRateChargeModel = cxt.Model
      End If
    End If
    'all good
    Return New ServerReplyContext
  End Function

#End Region

End Class
