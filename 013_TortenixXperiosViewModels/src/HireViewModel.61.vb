' Presents the fields of a hire record to a bindable UI as properties, where each field also has
' companion _Label, _Visible, _ToolTip, _IsChecked or _Formatted properties. Getters try a fixed
' sample value in design mode first, then the HireModel held as ItemModel, then LKHireViewModel
' through GetValue, and otherwise return an empty value. Setters act only when ItemModel is set:
' ChangePropertyValue writes the model field, and change notifications go out for the field and
' the properties derived from it. The item, its parent collection and this view model are then
' flagged as modified, and PropertyModified is told the old value. The companion properties ask
' user hooks first (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and fall back to built-in rules only when those hooks give nothing.
#If MAUI Or Not XPERIOS Then
Imports Tortenix.Core.ViewModels
#End If
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Public Partial Class HireViewModel

#Region "Constructors"

#End Region

#Region "Design-Time Data"

#End Region

#Region "Public Properties: Commands to be bound to Task Buttons"

#End Region

#Region "Public Properties"

#End Region

#Region "Public Override Properties"
  ''' <summary>
  ''' Reads and writes the base's ItemModelBase, so this typed HireModel view and the base class
  ''' share one stored model. Assigning it here raises no change notification, so bound field
  ''' properties are not refreshed by this setter.
  ''' </summary>
  Public Shadows Property ItemModel As HireModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(value As HireModel)
      MyBase.ItemModelBase = value
    End Set
  End Property

#Region "Inherited Properties"
  ''' <summary>
  ''' Source precedence is design mode, then ItemModel, then LKHireViewModel. A model with no
  ''' AcademicYear returns Nothing even when LKHireViewModel could supply one, because the lookup is
  ''' reached only when ItemModel itself is Nothing.
  ''' </summary>
  Public Overrides Property AcademicYear() As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.AcademicYear.HasValue Then
          result = ItemModel.AcademicYear
        Else
          result = Nothing
        End If
      ElseIf LKHireViewModel IsNot Nothing Then
        result = LKHireViewModel.GetValue(Of Guid?)("AcademicYear")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid?)
      ' With no ItemModel the assigned value is dropped silently, and no notification or modified
      ' flag is raised.
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid? = ItemModel.AcademicYear
        ' Notifications for the field, its visibility and its lookup selection are raised only
        ' when ChangePropertyValue returns True.
        If ChangePropertyValue(ItemModel.AcademicYear, value, "AcademicYear") Then
          RaisePropertyChanged("AcademicYear")
          RaisePropertyChanged("AcademicYear_Visible")
          RaisePropertyChanged("AcademicYear_AcademicYearLK")
        End If
        ' These steps run whether or not ChangePropertyValue reported a change, so assigning the
        ' current value again still marks the item, the parent collection and this view model as
        ' modified and calls PropertyModified.
        ItemModel.MarkAsModified()
        ' ParentCollection is touched only while Attached; a detached item marks only itself.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        ' oldValue was read before ChangePropertyValue ran, so PropertyModified receives the value
        ' from before the write.
        PropertyModified("AcademicYear", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property AcademicYear_Label As String
    Get
      Dim label As String = ""
      ' A label supplied by UserGetLabelDsc takes precedence. Otherwise the language lookup is
      ' asked for the "AcademicYear" key, with the English text as its default.
      If Not UserGetLabelDsc("AcademicYear", label) Then
        label = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' The checked state is not stored; the getter derives it from whether AcademicYear has a value.
  ''' </summary>
  Public Overrides Property AcademicYear_IsChecked As Boolean
    Get
      Return AcademicYear.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = AcademicYear.HasValue
      ' Unchecking clears the field through the AcademicYear setter, which raises that setter's
      ' own notifications and modified flags.
      If Not value Then
        AcademicYear = Nothing
      ElseIf AvailableAcademicYearLK.Count = 0 Then
        DisplayMessage("Select " & AcademicYear_Label, "No 'Academic Years' found. Please close this form and define at least one 'Academic Year' in order to select this option")
      Else
        ' Checking selects the first entry of AvailableAcademicYearLK as the default choice.
        ' Checking an already checked box also reselects this first entry.
        AcademicYear_AcademicYearLK = AvailableAcademicYearLK(0)
        RaisePropertyChanged("AcademicYear_AcademicYearLK")
      End If
      RaisePropertyChanged("AcademicYear_IsChecked")
      RaisePropertyChanged("AcademicYear_Visible")
      ' PropertyModified receives the checked state captured before any change, so unchecking a
      ' set field reports True as the old value.
      PropertyModified("AcademicYear_IsChecked", oldValue, True)
    End Set
  End Property
  Public Overrides ReadOnly Property AcademicYear_Visible() As Boolean
    Get
      Dim visible As Boolean
      ' An explicit Hidden or Visible from user code overrides everything. Under Default, View
      ' mode hides an empty field, and every other mode shows it. For example, in View mode with
      ' AcademicYear Nothing the result is False, while in any other mode it is True. Any other
      ' enum value hides the field.
      Select Case UserCodeCheckVisibility("AcademicYear")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not AcademicYear.HasValue Then
              visible = False
            Else
              visible = True
            End If
          Else
            visible = True
          End If
        Case Else
          visible = False
      End Select
      Return visible
    End Get
  End Property
  ''' <summary>
  ''' Returns whatever UserDefinedToolTip supplies for this field.
  ''' </summary>
  Public Overrides ReadOnly Property AcademicYear_ToolTip As String
    Get
      Dim toolTip As String = UserDefinedToolTip("AcademicYear")
      If toolTip = "" Then
        toolTip = ""
      End If
      Return toolTip
    End Get
  End Property
  ''' <summary>
  ''' A user-supplied format wins. Otherwise the date is written as a two-digit day, an abbreviated
  ''' month name and a two-digit year in the current UI culture, and a missing date gives an empty
  ''' string.
  ''' </summary>
  Public ReadOnly Property AcceptedDate_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue("AcceptedDate", formatted) Then
        If AcceptedDate.HasValue Then
          formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcceptedDate)
        End If
      End If
      Return formatted
    End Get
  End Property
  ''' <summary>
  ''' Same source precedence as AcademicYear, using a fixed sample date in design mode.
  ''' </summary>
  Public Overrides Property AcceptedDate() As Date?
    Get
      Dim result As Date?
      If Bootstrapper.IsDesignMode Then
        result = CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.AcceptedDate.HasValue Then
          result = ItemModel.AcceptedDate
        Else
          result = Nothing
        End If
      ElseIf LKHireViewModel IsNot Nothing Then
        result = LKHireViewModel.GetValue(Of Date?)("AcceptedDate")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Date?)
      ' With no ItemModel the assignment is ignored. Otherwise a change refreshes the formatted
      ' text and visibility, and the modified flags are set even when nothing changed.
      If ItemModel IsNot Nothing Then
        Dim oldValue As Date? = ItemModel.AcceptedDate
        If ChangePropertyValue(ItemModel.AcceptedDate, value, "AcceptedDate") Then
          RaisePropertyChanged("AcceptedDate")
          RaisePropertyChanged("AcceptedDate_Formatted")
          RaisePropertyChanged("AcceptedDate_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("AcceptedDate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property AcceptedDate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("AcceptedDate", label) Then
        label = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Derived from AcceptedDate.HasValue; there is no separate stored flag.
  ''' </summary>
  Public Overrides Property AcceptedDate_IsChecked As Boolean
    Get
      Return AcceptedDate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = AcceptedDate.HasValue
      ' Checking stamps today's local date with the time part removed, and unchecking clears the
      ' field. Checking always overwrites an existing date with today. The CType to Date? keeps
      ' the If expression nullable; a bare Nothing would make it infer Date and store
      ' Date.MinValue instead of clearing the field.
      AcceptedDate = If(value, DateTime.Now.Date, CType(Nothing, Date?))
      RaisePropertyChanged("AcceptedDate_IsChecked")
      RaisePropertyChanged("AcceptedDate_Visible")
      ' oldValue was captured before the assignment, so PropertyModified receives the checked
      ' state from before the toggle.
      PropertyModified("AcceptedDate_IsChecked", oldValue, True)
    End Set
  End Property
  ''' <summary>
  ''' Same visibility rule as AcademicYear_Visible. In View mode, a missing accepted date hides the
  ''' field.
  ''' </summary>
  Public Overrides ReadOnly Property AcceptedDate_Visible() As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("AcceptedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not AcceptedDate.HasValue Then
              visible = False
            Else
              visible = True
            End If
          Else
            visible = True
          End If
        Case Else
          visible = False
      End Select
      Return visible
    End Get
  End Property
  Public Overrides ReadOnly Property AcceptedDate_ToolTip As String
    Get
      Dim toolTip As String = UserDefinedToolTip("AcceptedDate")
      If toolTip = "" Then
        toolTip = ""
      End If
      Return toolTip
    End Get
  End Property
  ''' <summary>
  ''' Same source precedence as AcademicYear. In design mode the getter returns a fixed parsed Guid.
  ''' </summary>
  Public Overrides Property ActivityRate() As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.ActivityRate.HasValue Then
          result = ItemModel.ActivityRate
        Else
          result = Nothing
        End If
      ElseIf LKHireViewModel IsNot Nothing Then
        result = LKHireViewModel.GetValue(Of Guid?)("ActivityRate")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid?)
      ' Follows the AcademicYear setter, but the lookup notification is for
      ' ActivityRate_ActivityRateLK.
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid? = ItemModel.ActivityRate
        If ChangePropertyValue(ItemModel.ActivityRate, value, "ActivityRate") Then
          RaisePropertyChanged("ActivityRate")
          RaisePropertyChanged("ActivityRate_Visible")
          RaisePropertyChanged("ActivityRate_ActivityRateLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ActivityRate", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property ActivityRate_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("ActivityRate", label) Then
        label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Checking defaults to the first entry of AvailableActivityRateLK, and unchecking clears the
  ''' rate.
  ''' </summary>
  Public Overrides Property ActivityRate_IsChecked As Boolean
    Get
      Return ActivityRate.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = ActivityRate.HasValue
      If Not value Then
        ActivityRate = Nothing
      ElseIf AvailableActivityRateLK.Count = 0 Then
        DisplayMessage("Select " & ActivityRate_Label, "No 'Activity Rates' found. Please close this form and define at least one 'Activity Rate' in order to select this option")
      Else
        ActivityRate_ActivityRateLK = AvailableActivityRateLK(0)
        RaisePropertyChanged("ActivityRate_ActivityRateLK")
      End If
      RaisePropertyChanged("ActivityRate_IsChecked")
      RaisePropertyChanged("ActivityRate_Visible")
      PropertyModified("ActivityRate_IsChecked", oldValue, True)
    End Set
  End Property
  ''' <summary>
  ''' Hides the field in View mode when no activity rate is set, unless user code forces the choice.
  ''' </summary>
  Public Overrides ReadOnly Property ActivityRate_Visible() As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("ActivityRate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not ActivityRate.HasValue Then
              visible = False
            Else
              visible = True
            End If
          Else
            visible = True
          End If
        Case Else
          visible = False
      End Select
      Return visible
    End Get
  End Property
  Public Overrides ReadOnly Property ActivityRate_ToolTip As String
    Get
      Dim toolTip As String = UserDefinedToolTip("ActivityRate")
      If toolTip = "" Then
        toolTip = ""
      End If
      Return toolTip
    End Get
  End Property
  ''' <summary>
  ''' Resolved like the other Guid fields. The related lookup selection is
  ''' AdditionalInformationForm_TortenixFormLK.
  ''' </summary>
  Public Overrides Property AdditionalInformationForm() As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.AdditionalInformationForm.HasValue Then
          result = ItemModel.AdditionalInformationForm
        Else
          result = Nothing
        End If
      ElseIf LKHireViewModel IsNot Nothing Then
        result = LKHireViewModel.GetValue(Of Guid?)("AdditionalInformationForm")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid? = ItemModel.AdditionalInformationForm
        If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then
          RaisePropertyChanged("AdditionalInformationForm")
          RaisePropertyChanged("AdditionalInformationForm_Visible")
          RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("AdditionalInformationForm", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property AdditionalInformationForm_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm", label) Then
        label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Defaults to the first entry of AvailableTortenixFormLK. If that list is empty, a message is
  ''' shown and the field stays unset.
  ''' </summary>
  Public Overrides Property AdditionalInformationForm_IsChecked As Boolean
    Get
      Return AdditionalInformationForm.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = AdditionalInformationForm.HasValue
      If Not value Then
        AdditionalInformationForm = Nothing
      ElseIf AvailableTortenixFormLK.Count = 0 Then
        DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
      Else
        AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
        RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
      End If
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      PropertyModified("AdditionalInformationForm_IsChecked", oldValue, True)
    End Set
  End Property
  ''' <summary>
  ''' Follows the shared visibility rule, keyed on AdditionalInformationForm.HasValue.
  ''' </summary>
  Public Overrides ReadOnly Property AdditionalInformationForm_Visible() As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not AdditionalInformationForm.HasValue Then
              visible = False
            Else
              visible = True
            End If
          Else
            visible = True
          End If
        Case Else
          visible = False
      End Select
      Return visible
    End Get
  End Property
  Public Overrides ReadOnly Property AdditionalInformationForm_ToolTip As String
    Get
      Dim toolTip As String = UserDefinedToolTip("AdditionalInformationForm")
      If toolTip = "" Then
        toolTip = ""
      End If
      Return toolTip
    End Get
  End Property
  ''' <summary>
  ''' Without a user-supplied format, the raw XML is passed through CoreFunctions.FormatXMLContent
  ''' for display.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationXML_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue("AdditionalInformationXML", formatted) Then
        formatted = CoreFunctions.FormatXMLContent(AdditionalInformationXML)
      End If
      Return formatted
    End Get
  End Property
  ''' <summary>
  ''' Unlike the Guid and date fields, this string has no HasValue check. Whatever the model holds,
  ''' including Nothing, is returned as it is.
  ''' </summary>
  Public Overrides Property AdditionalInformationXML() As String 'String 
    Get
      Dim result As String
      If Bootstrapper.IsDesignMode Then
        result = "(AdditionalInformationXML Value)"
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.AdditionalInformationXML
      ElseIf LKHireViewModel IsNot Nothing Then
        result = LKHireViewModel.GetValue(Of String)("AdditionalInformationXML")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As String)
      ' Nothing is ignored as well as a missing ItemModel, so this property cannot reset the XML
      ' to Nothing. An empty string is still written.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim oldValue As String = ItemModel.AdditionalInformationXML
        ' A change refreshes the formatted view as well as the raw value. No visibility
        ' notification is raised, even though visibility depends on emptiness.
        If ChangePropertyValue(ItemModel.AdditionalInformationXML, value, "AdditionalInformationXML") Then
          RaisePropertyChanged("AdditionalInformationXML")
          RaisePropertyChanged("AdditionalInformationXML_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("AdditionalInformationXML", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property AdditionalInformationXML_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("AdditionalInformationXML", label) Then
        label = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Applies the shared visibility rule, with emptiness tested as a string comparison.
  ''' </summary>
  Public Overrides ReadOnly Property AdditionalInformationXML_Visible() As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("AdditionalInformationXML")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In Visual Basic, comparing with "" is True for Nothing as well as for an empty
            ' string, so both hide the field in View mode.
            If AdditionalInformationXML = "" Then
              visible = False
            Else
              visible = True
            End If
          Else
            visible = True
          End If
        Case Else
          visible = False
      End Select
      Return visible
    End Get
  End Property
  Public Overrides ReadOnly Property AdditionalInformationXML_ToolTip As String
    Get
      Dim toolTip As String = UserDefinedToolTip("AdditionalInformationXML")
      If toolTip = "" Then
        toolTip = ""
      End If
      Return toolTip
    End Get
  End Property
  ''' <summary>
  ''' ApplicationDateTime is not nullable, so without a user format a value is always written in the
  ''' culture's dd-MMM-yy form, including Date.MinValue when there is no source.
  ''' </summary>
  Public ReadOnly Property ApplicationDateTime_Formatted As String
    Get
      Dim formatted As String = ""
      If Not UserGetFormattedValue("ApplicationDateTime", formatted) Then
        formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
      End If
      Return formatted
    End Get
  End Property
  ''' <summary>
  ''' Non-nullable, so "no value" is represented by Date.MinValue rather than Nothing.
  ''' </summary>
  Public Overrides Property ApplicationDateTime() As Date
    Get
      Dim result As Date
      If Bootstrapper.IsDesignMode Then
        result = CDate("01-Jan-2000")
      ElseIf ItemModel IsNot Nothing Then
        result = ItemModel.ApplicationDateTime
      ElseIf LKHireViewModel IsNot Nothing Then
        result = LKHireViewModel.GetValue(Of Date)("ApplicationDateTime")
      Else
        ' Date.MinValue acts as the empty marker that ApplicationDateTime_Visible tests for.
        result = Date.MinValue
      End If
      Return result
    End Get
    Set(value As Date)
      ' Only ItemModel presence is checked, because a Date cannot be Nothing. A change refreshes
      ' the raw and formatted values, and no visibility notification is raised.
      If ItemModel IsNot Nothing Then
        Dim oldValue As Date = ItemModel.ApplicationDateTime
        If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
          RaisePropertyChanged("ApplicationDateTime")
          RaisePropertyChanged("ApplicationDateTime_Formatted")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("ApplicationDateTime", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property ApplicationDateTime_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("ApplicationDateTime", label) Then
        label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' ApplicationDateTime has no _IsChecked companion. Here emptiness means Date.MinValue.
  ''' </summary>
  Public Overrides ReadOnly Property ApplicationDateTime_Visible() As Boolean
    Get
      Dim visible As Boolean
      Select Case UserCodeCheckVisibility("ApplicationDateTime")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          visible = False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          visible = True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' A real date equal to Date.MinValue would also be treated as empty and hidden in View
            ' mode.
            If ApplicationDateTime = Date.MinValue Then
              visible = False
            Else
              visible = True
            End If
          Else
            visible = True
          End If
        Case Else
          visible = False
      End Select
      Return visible
    End Get
  End Property
  Public Overrides ReadOnly Property ApplicationDateTime_ToolTip As String
    Get
      Dim toolTip As String = UserDefinedToolTip("ApplicationDateTime")
      If toolTip = "" Then
        toolTip = ""
      End If
      Return toolTip
    End Get
  End Property
  ''' <summary>
  ''' Same precedence chain as the other Guid fields. A change refreshes Booker_Visible and
  ''' Booker_BookerLK.
  ''' </summary>
  Public Overrides Property Booker() As Guid?
    Get
      Dim result As Guid?
      If Bootstrapper.IsDesignMode Then
        result = Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        If ItemModel.Booker.HasValue Then
          result = ItemModel.Booker
        Else
          result = Nothing
        End If
      ElseIf LKHireViewModel IsNot Nothing Then
        result = LKHireViewModel.GetValue(Of Guid?)("Booker")
      Else
        result = Nothing
      End If
      Return result
    End Get
    Set(value As Guid?)
      If ItemModel IsNot Nothing Then
        Dim oldValue As Guid? = ItemModel.Booker
        If ChangePropertyValue(ItemModel.Booker, value, "Booker") Then
          RaisePropertyChanged("Booker")
          RaisePropertyChanged("Booker_Visible")
          RaisePropertyChanged("Booker_BookerLK")
        End If
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        PropertyModified("Booker", oldValue, True)
      End If
    End Set
  End Property
  Public Overrides ReadOnly Property Booker_Label As String
    Get
      Dim label As String = ""
      If Not UserGetLabelDsc("Booker", label) Then
        label = XperiosLanguage.GetLanguageString("Booker", "Booker")
      End If
      Return label
    End Get
  End Property
  ''' <summary>
  ''' Unlike the other _IsChecked setters, checking assigns no default and consults no lookup list,
  ''' so checking an empty Booker leaves it Nothing and the getter still returns False.
  ''' </summary>
  Public Overrides Property Booker_IsChecked As Boolean
    Get
      Return Booker.HasValue
    End Get
    Set(value As Boolean)
      Dim oldValue As Boolean = Booker.HasValue
      ' Only unchecking changes data, by clearing Booker through its setter.
      If Not value Then
        Booker = Nothing
      End If
      RaisePropertyChanged("Booker_IsChecked")
      RaisePropertyChanged("Booker_Visible")
      ' PropertyModified receives the checked state read before any clearing.
      PropertyModified("Booker_IsChecked", oldValue, True)
    End Set
  End Property

#End Region

#End Region

#Region "Public Overridable Properties for Child Collections"

#End Region

#Region "Public Methods"

#End Region

End Class
