Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
  Implements IPupilActivityParentViewModel, IActivityServiceViewModel 'J22444
#Region "Declarations"


  'These declarations need to be defined in your viewmodel partial class

#End Region


  'consultant stuf
  'These following items should be defined after creating Partial class.

  'These are the controls Properties that declared from Data Model.

  <VSEditor("tblServiceType", "AllowRequestModification")>
  Public ReadOnly Property ServiceType_AllowRequestModification As Boolean
    Get
      ' In design mode each lookup-backed property returns a fixed sample value, so the designer
      ' never touches the lookups.
      If Bootstrapper.IsDesignMode Then
        Return False
      Else

        ' With no service type lookup, Nothing in a Boolean property becomes False, so the field
        ' reads as unticked rather than empty.
        If Me.ServiceType_ServiceTypeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.ServiceType_ServiceTypeLK.AllowRequestModification
      End If
    End Get
  End Property
  Public ReadOnly Property ServiceType_AllowRequestModification_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      ' A user-defined label wins over the translated text. The second argument of
      ' GetLanguageString is the fallback when no translation exists.
      If Not Me.UserGetLabelDsc("ServiceType_AllowRequestModification", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=37, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=49, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=50, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'AllowRequestModification' , @ViewMode=55, @Hide=0
  Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
    Get
      ' An explicit Hide or Show from user code always wins. Notspecified falls back to this
      ' property's own rule, and any other result hides the field.
      Select Case Me.UserCodeCheckVisibility("ServiceType_AllowRequestModification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vMode As Integer = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "SLABased")>
  Public ReadOnly Property ServiceType_SLABased As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else

        ' Nothing becomes False here, the same as in ServiceType_AllowRequestModification.
        If Me.ServiceType_ServiceTypeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.ServiceType_ServiceTypeLK.SLABased
      End If
    End Get
  End Property
  Public ReadOnly Property ServiceType_SLABased_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ServiceType_SLABased", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=37, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=49, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=50, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'SLABased' , @ViewMode=55, @Hide=0
  Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_SLABased")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vMode As Integer = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "Area")>
  Public ReadOnly Property ServiceType_Area As Guid? 'J19079
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else

        ' With no service type lookup this stays a Guid? without a value, which the visibility
        ' rule below treats as empty.
        If Me.ServiceType_ServiceTypeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.ServiceType_ServiceTypeLK.Area
      End If
    End Get
  End Property
  Public ReadOnly Property ServiceType_Area_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ServiceType_Area", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("Area", "Area")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=37, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=49, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=50, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'Area' , @ViewMode=55, @Hide=0
  Public ReadOnly Property ServiceType_Area_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_Area")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In the initial view an empty Area is hidden rather than shown blank. In every other
          ' view mode it stays visible.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.EnumFactory.View_Initial
              If Not Me.ServiceType_Area.HasValue Then
                Return False
              End If
            End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "InvoiceFrom")>
  Public ReadOnly Property ServiceType_InvoiceFrom As Date? 'J19079
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else

        ' Returns a Date? with no value when there is no lookup, so the formatted text and the
        ' visibility rule both see it as empty.
        If Me.ServiceType_ServiceTypeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.ServiceType_ServiceTypeLK.InvoiceFrom
      End If
    End Get
  End Property
  Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
    Get
      Dim userFormattedValue As String = ""
      ' A user-supplied format wins. Otherwise the text stays "" when there is no date.
      If Not Me.UserGetFormattedValue("ServiceType_InvoiceFrom", userFormattedValue) Then
        If Me.ServiceType_InvoiceFrom.HasValue Then
          ' Formats with the UI culture, so month names follow the user's language. For example, 1
          ' January 2000 gives "01-Jan-00" under an English culture.
          userFormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ServiceType_InvoiceFrom)
        End If
      End If
      Return userFormattedValue
    End Get
  End Property
  Public ReadOnly Property ServiceType_InvoiceFrom_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ServiceType_InvoiceFrom", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=37, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=49, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=50, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'InvoiceFrom' , @ViewMode=55, @Hide=0
  Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Like ServiceType_Area, this is hidden only in the initial view and only when it has no
          ' date.
          Select Case Me.ViewMode
            Case TortenixCoreEnums.EnumFactory.View_Initial
              If Not Me.ServiceType_InvoiceFrom.HasValue Then
                Return False
              End If
            End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
  Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      Else

        ' Nothing becomes False, so a missing service type looks the same as the option being off.
        If Me.ServiceType_ServiceTypeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.ServiceType_ServiceTypeLK.ProgressActivitiesToNewActivityPlan
      End If
    End Get
  End Property
  Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ServiceType_ProgressActivitiesToNewActivityPlan", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'ProgressActivitiesToNewActivityPlan' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'ProgressActivitiesToNewActivityPlan' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'ProgressActivitiesToNewActivityPlan' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'ProgressActivitiesToNewActivityPlan' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'ProgressActivitiesToNewActivityPlan' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'ProgressActivitiesToNewActivityPlan' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'ServiceType', @PropertyCode = 'ProgressActivitiesToNewActivityPlan' , @ViewMode=55, @Hide=0
  Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressActivitiesToNewActivityPlan")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vMode As Integer = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ServiceType_Archive_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("ServiceType_Archive", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("Archive", "Archive")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property ServiceType_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vMode As Integer = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
  Public ReadOnly Property VATCode_VATCodeDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(VATCodeDsc Value)"
      Else

        ' With no VAT code lookup this returns Nothing. The check in VATCode_VATCodeDsc_Visible
        ' still catches it, because in VB Nothing = "" is True.
        If Me.VATCode_VATCodeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.VATCode_VATCodeLK.VATCodeDsc
      End If
    End Get
  End Property
  Public ReadOnly Property VATCode_VATCodeDsc_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("VATCode_VATCodeDsc", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=37, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=49, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=50, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeDsc' , @ViewMode=55, @Hide=0
  Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.EnumFactory.View_Initial
              ' Catches both an empty description and a missing lookup, since VB string equality
              ' treats Nothing as "".
              If Me.VATCode_VATCodeDsc = "" Then
                Return False
              End If
            End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblVATCode", "VATRate")>
  Public ReadOnly Property VATCode_VATRate As Decimal
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else

        ' Nothing in a Decimal property becomes 0, so a missing VAT code reads as a zero rate.
        If Me.VATCode_VATCodeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.VATCode_VATCodeLK.VATRate
      End If
    End Get
  End Property
  Public ReadOnly Property VATCode_VATRate_Formatted As String
    Get
      Dim userFormattedValue As String = ""
      If Not Me.UserGetFormattedValue("VATCode_VATRate", userFormattedValue) Then
        ' This uses the current culture and keeps the Decimal's scale. For example, 17.50 shows as
        ' "17.50", not "17.5".
        userFormattedValue = String.Format("{0}", Me.VATCode_VATRate)
      End If
      Return userFormattedValue
    End Get
  End Property
  Public ReadOnly Property VATCode_VATRate_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("VATCode_VATRate", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("VATRate", "VATRate")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=37, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=49, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=50, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATRate' , @ViewMode=55, @Hide=0
  Public ReadOnly Property VATCode_VATRate_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.EnumFactory.View_Initial
              ' Because a missing lookup gives 0, this also hides the rate when there is no VAT
              ' code at all, not only when the rate really is zero.
              If Me.VATCode_VATRate = 0 Then
                Return False
              End If
            End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
  Public ReadOnly Property VATCode_VATCodeRef As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(VATCodeRef Value)"
      Else

        ' Nothing is caught by the "" check in VATCode_VATCodeRef_Visible, the same as for the
        ' description.
        If Me.VATCode_VATCodeLK Is Nothing Then
          Return Nothing
        End If
        Return Me.VATCode_VATCodeLK.VATCodeRef
      End If
    End Get
  End Property
  Public ReadOnly Property VATCode_VATCodeRef_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("VATCode_VATCodeRef", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=9, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=10, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=11, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=37, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=38, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=39, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=49, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=50, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=51, @Hide=0
  '  PARAMETERS: @CheckCode = 'VATCode', @PropertyCode = 'VATCodeRef' , @ViewMode=55, @Hide=0
  Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case Me.ViewMode
            Case TortenixCoreEnums.EnumFactory.View_Initial
              If Me.VATCode_VATCodeRef = "" Then
                Return False
              End If
            End Select
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property VATCode_Archive_Label As String 'J21754
    Get
      Dim userLabelDsc As String = ""
      If Not Me.UserGetLabelDsc("VATCode_Archive", userLabelDsc) Then
        Return XperiosLanguage.GetLanguageString("Archive", "Archive")
      Else
        Return userLabelDsc
      End If
    End Get
  End Property
  Public ReadOnly Property VATCode_Archive_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vMode As Integer = Me.ViewMode
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public Property PupilActivityLoaded As Boolean
    Get
      Return m_PupilActivityLoaded
    End Get
    Set(value As Boolean)
      ' Change is raised only when the value really differs, so setting the same value twice is
      ' silent.
      If ChangePropertyValue(m_PupilActivityLoaded, value) Then
        RaisePropertyChanged(NameOf(PupilActivityLoaded))
      End If
    End Set
  End Property

  Public ReadOnly Property StartMinDate As Date?
    Get
      ' Start dates are bounded by the academic year. With no academic year, both bounds are
      ' Nothing.
      If Me.AcademicYear_AcademicYearLK Is Nothing Then Return Nothing
      Return Me.AcademicYear_AcademicYearLK.YearStart
    End Get
  End Property

  Public ReadOnly Property StartMaxDate As Date?
    Get
      If Me.AcademicYear_AcademicYearLK Is Nothing Then Return Nothing
      Return Me.AcademicYear_AcademicYearLK.YearEnd
    End Get
  End Property

  Public ReadOnly Property FinishMinDate As Date
    Get
      ' The earliest finish date follows the start date, so a finish can never be picked before
      ' the start.
      Return Me.StartDate
    End Get
  End Property

  Public ReadOnly Property LinkURL As String
    Get
      ' Builds the public booking address from the live or test portal for the current customer.
      ' For example, portal address P, customer number 42 and session code ES1 give
      ' "P/Registration/Booking/42?c=ES1&v=7".
      Return $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Registration/Booking/{XperiosViewModel.CurrentCustomerModel.CustomerNo}?c={ExamSessionCode}&v=7"
    End Get
  End Property

  Public Property FilterOn As Boolean
    Get
      ' The filter state lives on the applicant collection, not here. With no collection it always
      ' reads False.
      If Me.PupilActivityViewModelCollection Is Nothing Then Return False
      Return Me.PupilActivityViewModelCollection.FilterOn
    End Get
    Set(value As Boolean)
      ' Setting the filter before the applicant collection exists is silently ignored.
      If Me.PupilActivityViewModelCollection Is Nothing Then Exit Property
      If ChangePropertyValue(Me.PupilActivityViewModelCollection.FilterOn, value) Then
        RaisePropertyChanged(NameOf(FilterOn))
        ' The toolbar is refreshed only when the filter really changed.
        ToolbarCoordinator.RefreshToolbarOnce()
      End If
    End Set
  End Property

#Region "Exam Grades"
  Public Property ExamSessionGradeViewModelCollection As ExamSessionGradeViewModelCollection
    Get
      Return m_ExamSessionGradeViewModelCollection
    End Get
    Set(value As ExamSessionGradeViewModelCollection)
      ' The unallocated grade list is derived from this collection, so replacing the collection
      ' must also refresh that list.
      If ChangePropertyValue(m_ExamSessionGradeViewModelCollection, value) Then
        RaisePropertyChanged(NameOf(ExamSessionGradeViewModelCollection))
        RaisePropertyChanged(NameOf(ExamSessionGradeUnallocatedList))
      End If
    End Set
  End Property
  Public ReadOnly Property ExamSessionGradeUnallocatedList As List(Of LKExamBoardGradeViewModel)
    Get
      ' Returns Nothing, not an empty list, when the collection or either of its grade lookups is
      ' missing.
      If (Me.ExamSessionGradeViewModelCollection Is Nothing) OrElse (Me.ExamSessionGradeViewModelCollection.ExamBoardGradeLK Is Nothing) OrElse (Me.ExamSessionGradeViewModelCollection.AvailableExamBoardGradeLK Is Nothing) Then Return Nothing

      ' Without grade requests, every available grade for this exam board is offered, including
      ' ones already chosen.
      If Me.RequestGrade = False Then
        Return (From x In Me.ExamSessionGradeViewModelCollection.AvailableExamBoardGradeLK
                Where x.ExamBoard = Me.ExamBoard
                Order By x.ExamBoardGradeDsc).ToList
      End If

      ' Otherwise grades already in the filtered selection are left out. For example, with
      ' available grades A, B and C on this board and B selected, only A and C are offered,
      ' ordered by description.
      Return (From x In Me.ExamSessionGradeViewModelCollection.AvailableExamBoardGradeLK
              Where Not (From y In Me.ExamSessionGradeViewModelCollection.VmFilteredList
                         Where y.ExamBoardGrade = x.ID).Any AndAlso x.ExamBoard = Me.ExamBoard
              Order By x.ExamBoardGradeDsc).ToList    'J21798 Use VM filtered list
    End Get
  End Property
#End Region

#Region "Exam Session Subject"

  Public Property ExamSessionSubjectViewModelCollection As ExamSessionSubjectViewModelCollection
    Get
      Return m_ExamSessionSubjectViewModelCollection
    End Get
    Set(value As ExamSessionSubjectViewModelCollection)
      ' Unlike the grade collection, replacing this one does not raise change for
      ' ExamSessionSubjectUnallocatedList.
      If ChangePropertyValue(m_ExamSessionSubjectViewModelCollection, value) Then RaisePropertyChanged(NameOf(ExamSessionSubjectViewModelCollection))
    End Set
  End Property

  Public Property SelectedLKSubjectViewModel As LKSubjectViewModel
    Get
      Return m_SelectedLKSubjectViewModel
    End Get
    Set(value As LKSubjectViewModel)
      If ChangePropertyValue(m_SelectedLKSubjectViewModel, value) Then RaisePropertyChanged(NameOf(SelectedLKSubjectViewModel))
    End Set
  End Property

  Public ReadOnly Property ExamSessionSubjectUnallocatedList As List(Of LKSubjectViewModel)
    Get
      If (Me.ExamSessionSubjectViewModelCollection Is Nothing) OrElse (Me.ExamSessionSubjectViewModelCollection.SubjectLK Is Nothing) OrElse (Me.ExamSessionSubjectViewModelCollection.AvailableSubjectLK Is Nothing) Then Return Nothing

      ' Unlike the grade list, subjects already chosen are not removed here. Every available
      ' subject is offered, sorted by description.
      Return (From item In Me.ExamSessionSubjectViewModelCollection.AvailableSubjectLK Order By item.SubjectDsc).ToList()      'J21771 No longer use TilteredList
    End Get
  End Property

#End Region

  Public Property AttendeesStatisticsViewModel As AttendeesStatisticsViewModel
    Get
      Return m_AttendeesStatisticsViewModel
    End Get
    Set(value As AttendeesStatisticsViewModel)
      If ChangePropertyValue(m_AttendeesStatisticsViewModel, value) Then
        RaisePropertyChanged(NameOf(AttendeesStatisticsViewModel))
      End If
    End Set
  End Property

  Public ReadOnly Property UnallocatedTimeSlot As TimeSlotApplicantsViewModel
    Get
      ' Always Nothing, so bindings to an unallocated slot never get a value.
      Return Nothing  'To force it at the moment because we use ApplicantList for all
    End Get
  End Property

  Public ReadOnly Property TimeSlotApplicantLists As List(Of TimeSlotApplicantsViewModel)
    Get
      ' A new list is built on every read, so raising change for this property is what rebuilds
      ' the time slot tabs.
      Dim tList As New List(Of TimeSlotApplicantsViewModel)
      ' Returns an empty list, never Nothing, when either the applicants or the time slots are
      ' missing.
      If (PupilActivityViewModelCollection IsNot Nothing) AndAlso (Me.ExamSessionTimeSlotViewModelCollection IsNot Nothing) Then
        ' The filtered applicant list is copied once, so later filter changes do not show up until
        ' this property is read again.
        Dim aList = PupilActivityViewModelCollection.VmFilteredList.ToList()
        For Each item In Me.ExamSessionTimeSlotViewModelCollection.VmFilteredList.OrderBy(Function(x) x.SlotTime)
          ' This copies only the reference, so every time slot gets the same applicant list
          ' instance. A change made through one slot's list shows in all of them.
          Dim aList2 = aList
          ' Tabs follow SlotTime order. A time slot with no applicants still gets a tab.
          tList.Add(New TimeSlotApplicantsViewModel() With {.ExamSessionViewModel = Me, .ApplicantList = aList2, .TimeSlotGuid = item.ExamSessionTimeSlot})
        Next
      End If
      Return tList
    End Get
  End Property

  Public Property TimeSlotSelectedTabIndex As Integer
    Get
      Return m_TimeSlotSelectedTabIndex
    End Get
    Set(value As Integer)
      If ChangePropertyValue(m_TimeSlotSelectedTabIndex, value) Then

        ' The applicant tabs are rebuilt only when moving to tab index 1 and the time slot
        ' collection has unsaved changes. This avoids rebuilding on every tab switch.
        If (value = 1) Then
          Dim tTimeSlot = Me.ExamSessionTimeSlotViewModelCollection
          If (tTimeSlot IsNot Nothing) AndAlso (tTimeSlot.Modified) Then
            RaisePropertyChanged(NameOf(TimeSlotApplicantLists))
            RaisePropertyChanged(NameOf(UnallocatedTimeSlot))
          End If
        End If
        ' Raised after the applicant lists, so the tab index change comes last.
        RaisePropertyChanged(NameOf(TimeSlotSelectedTabIndex))
      End If

    End Set
  End Property

  Public ReadOnly Property TabDetail_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
    End Get
  End Property

  Public ReadOnly Property TabApplicants_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabApplicants_Label", "Applicants")
    End Get
  End Property

  Public ReadOnly Property TabInstructions_Label As String
    Get
      ' The translation key is "Instructions", not "TabInstructions_Label". Renaming the property
      ' does not change which text is looked up.
      Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")    'J21131 Change collumn heading
    End Get
  End Property

  Public ReadOnly Property TabCatalogue_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabCatalogue_Label", "Catalogue")
    End Get
  End Property

  Public ReadOnly Property TabStatistics_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabStatistics_Label", "Statistics")
    End Get
  End Property

  Public ReadOnly Property TabTimeSlots_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabTimeSlots_Label", "Time Slots")
    End Get
  End Property

  Public ReadOnly Property TabManageTimeSlots_Label As String
    Get
      ' The key "TabManage_Label" differs from the property name. Keep the key if the property is
      ' renamed, or the translation is lost.
      Return XperiosLanguage.GetLanguageString("TabManage_Label", "Manage")
    End Get
  End Property

  Public ReadOnly Property TabGrades_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TabGrades_Label", "Grades")
    End Get
  End Property

  Public ReadOnly Property TabSubjects_Label As String
    Get
      ' Looks up "Subjects_Header", which is shared in name with the subject heading, not a
      ' tab-specific key.
      Return XperiosLanguage.GetLanguageString("Subjects_Header", "Subjects")
    End Get
  End Property

  Public ReadOnly Property AvailableGrades_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("AvailableGrades_ColLabel", "Available Grade(s)")
    End Get
  End Property

  Public ReadOnly Property ExamBoardGrades_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("ExamBoardGrades_ColLabel", "Exam Board Grade(s)")
    End Get
  End Property

  Public ReadOnly Property DragESItem_ToolTip As String
    Get
      ' The key "DragItemESGrades_ToolTip" does not follow the property name.
      Return XperiosLanguage.GetLanguageString("DragItemESGrades_ToolTip", "Drag any Items from here over to the list of selected Grades for this Exam Session")
    End Get
  End Property

  Public ReadOnly Property DragGrade_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DragGrade_ToolTip", "Drag Grade Items off or onto this list")
    End Get
  End Property

  Public ReadOnly Property DragGrade_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DragGrade_Label", "Drag Grade from the Available List")
    End Get
  End Property

  Public ReadOnly Property DragSubject_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DragSubject_Label", "Drag Subject from the Available List")
    End Get
  End Property

  Public ReadOnly Property DragSubject_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DragSubject_ToolTip", "Drag Subject Items off or onto this list")
    End Get
  End Property

  Public ReadOnly Property DragItem_ToolTip As String
    Get
      ' The key "DragExamSubItem_ToolTip" does not follow the property name.
      Return XperiosLanguage.GetLanguageString("DragExamSubItem_ToolTip", "Drag any Items from here over to the list of selected Subjects for this Exam Session")
    End Get
  End Property

  Public ReadOnly Property ExamSubjectsSubjects_ColLabel As String
    Get
      ' The key "ExamSubjects_ColLabel" does not follow the property name.
      Return XperiosLanguage.GetLanguageString("ExamSubjects_ColLabel", "Exam Subject(s)")
    End Get
  End Property

  Public ReadOnly Property AvailableSubject_ColLabel As String
    Get
      Return XperiosLanguage.GetLanguageString("AvailableSubject_ColLabel", "Avaliable Subject")
    End Get
  End Property

  Public ReadOnly Property DragApplicant_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DragApplicant_ToolTip", "Drag Applicant to new time slot")
    End Get
  End Property

#Region " Contact Pane "
  ''' <summary>
  ''' Exposed through IActivityServiceViewModel, so the shared activity code reads and replaces this
  ''' collection through the interface.
  ''' </summary>
  Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
    Get
      Return Me.m_ContactLedgerViewModelCollection
    End Get
    Set(value As ContactLedgerViewModelCollection)
      If ChangePropertyValue(Me.m_ContactLedgerViewModelCollection, value) Then
        RaisePropertyChanged(NameOf(ContactLedgerViewModelCollection))
      End If
    End Set
  End Property
#End Region
  ''' <summary>
  ''' Part of IActivityServiceViewModel. Only a real change raises the property change.
  ''' </summary>
  Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
    Get
      Return Me.m_DiaryViewModelCollection
    End Get
    Set(value As DiaryViewModelCollection)
      If ChangePropertyValue(Me.m_DiaryViewModelCollection, value) Then
        RaisePropertyChanged(NameOf(DiaryViewModelCollection))
      End If
    End Set
  End Property

  Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
    Get
      Return Me.m_ContactActivityViewModelCollection
    End Get
    Set(value As ContactActivityViewModelCollection)
      If ChangePropertyValue(Me.m_ContactActivityViewModelCollection, value) Then RaisePropertyChanged(NameOf(ContactActivityViewModelCollection))
    End Set
  End Property

  Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
    Get
      Return Me.m_ActivityPlanViewModelCollection
    End Get
    Set(value As ActivityPlanViewModelCollection)
      If ChangePropertyValue(Me.m_ActivityPlanViewModelCollection, value) Then
        RaisePropertyChanged(NameOf(ActivityPlanViewModelCollection))
      End If
    End Set
  End Property

  ''' <summary>
  ''' The filter, the time slot applicant lists and IsOnFinanceView all read this collection, and
  ''' none of them is re-raised when it is replaced.
  ''' </summary>
  Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
    Get
      Return Me.m_PupilActivityViewModelCollection
    End Get
    Set(value As PupilActivityViewModelCollection)
      If ChangePropertyValue(Me.m_PupilActivityViewModelCollection, value) Then
        RaisePropertyChanged(NameOf(PupilActivityViewModelCollection))
      End If
    End Set
  End Property

  Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
    Get
      Return Me.m_ResourceAssignmentViewModelCollection
    End Get
    Set(value As ResourceAssignmentViewModelCollection)
      If ChangePropertyValue(Me.m_ResourceAssignmentViewModelCollection, value) Then
        RaisePropertyChanged(NameOf(ResourceAssignmentViewModelCollection))
      End If
    End Set
  End Property


  'vvvv J22444

  ''' <summary>
  ''' Used by DiaryViewModelCollection Child Diary element
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
    Get
      Return False  'J27936 Not on SchedulingDomain so never required. We could potentially add code but would require use appt so moved
    End Get
  End Property

  ''' <summary>
  ''' Used by DiaryViewModelCollection Child Diary element
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
    Get
      Return False  'J27936 Never Diary on Exam Session
    End Get
  End Property

  ''' <summary>
  ''' When caculating Services Due want Sys Speced service not all Service items
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
    Get
      ' True only when the applicant collection's current list view is on its finance tab.
      Return (Me.PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing) AndAlso (Me.PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab)
    End Get
  End Property

  ''' <summary>
  ''' For Payment Scheduling Of Finance Invoices. 
  ''' </summary>
  Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
    Get
      ' Always False for an exam session.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Hands the leave reason lookup to the pupil activity code under its interface name.
  ''' </summary>
  Public ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel) Implements IPupilActivityParentViewModel.ActivityLeaveReasonLK
    Get
      Return Me.LeaveReasonLK
    End Get
  End Property

  ''' <summary>
  ''' Hands the service type lookup to the pupil activity code under its interface name.
  ''' </summary>
  Public ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IPupilActivityParentViewModel.ActivityServiceTypeLK
    Get
      Return Me.ServiceTypeLK
    End Get
  End Property

  '^^^^
End Class 'ExamSessionViewModel
