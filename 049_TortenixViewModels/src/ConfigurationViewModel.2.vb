' Exposes each configuration setting to the UI as a group of bindable properties: a value, a
' label, a visibility flag and a tooltip. The value getter reads from ItemModel when one is
' loaded, falls back to LKConfigurationViewModel.GetValue keyed by the property name, and returns
' a fixed placeholder in design mode. The setter writes into ItemModel, raises PropertyChanged
' only when ChangePropertyValue reports a change, and then calls PropertyModified with the value
' captured beforehand. Label, visibility and tooltip first ask the base class's user hooks and
' fall back to built-in text or rules, so user settings can override every field.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class ConfigurationViewModel
  Inherits RecordCardBaseViewModel(Of ConfigurationModel)

#Region "Model Property Wrappers"

  ''' <summary>
  ''' Tooltip for Language, whose value property lives elsewhere in the partial class. VB's "="
  ''' treats Nothing as equal to "", so a hook result of either Nothing or "" falls back to the
  ''' literal "Enter Language".
  ''' </summary>
  Public ReadOnly Property Language_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("Language")
      If _tt = "" Then _tt = "Enter Language"
      Return _tt
    End Get
  End Property

#Disable Warning BC30029 ' Return type of Function 'DatabaseMajor' does not match the type 'Integer' of its corresponding Property.
  ''' <summary>
  ''' The VSEditor arguments tie the property to table "tblConfiguration" and column
  ''' "DatabaseMajor". The getter resolves its value in order: design mode, then ItemModel, then
  ''' LKConfigurationViewModel.
  ''' </summary>
  <VSEditor("tblConfiguration", "DatabaseMajor")>
  Public Property DatabaseMajor As Integer
    Get
      ' Returns 1 before touching ItemModel, so a designer can render the field with no record
      ' loaded.
      If Bootstrapper.isDesignMode Then Return 1

      ' A loaded record takes priority, even when LKConfigurationViewModel is also available.
      If ItemModel IsNot Nothing Then Return ItemModel.DatabaseMajor
      ' If both ItemModel and LKConfigurationViewModel are Nothing, no Return runs and VB yields
      ' Integer's default of 0. The _Visible property then treats that 0 as empty.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Integer)("DatabaseMajor")
    End Get
    Set(value As Integer)
      ' The setter has no fallback source and reads ItemModel directly, so it needs a loaded
      ' ItemModel; with none, this line throws NullReferenceException. The old value is read
      ' before ChangePropertyValue, so PropertyModified receives the pre-edit value.
      Dim _old = ItemModel.DatabaseMajor
      ' RaisePropertyChanged fires only when ChangePropertyValue returns True. Assigning the
      ' current value again raises no change notification.
      If ChangePropertyValue(ItemModel.DatabaseMajor, value, "DatabaseMajor") Then
        RaisePropertyChanged("DatabaseMajor")
      End If
      ' Runs whether or not the value changed, so PropertyModified sees every assignment,
      ' including no-op ones, with the old value and the flag True.
      PropertyModified("DatabaseMajor", _old, True)
    End Set
  End Property

  ''' <summary>
  ''' Label text comes first from UserGetLabelDsc. When that returns True, _txt is returned as it
  ''' stands after the call; otherwise the text lookup below supplies it.
  ''' </summary>
  Public ReadOnly Property DatabaseMajor_Label As String
    Get
      Dim _txt As String = ""
      ' Falls back to EnsembleViewModel.GetTextString with key "DatabaseMajor" and default text
      ' "Database Major".
      If UserGetLabelDsc("DatabaseMajor", _txt) = False Then _txt = EnsembleViewModel.GetTextString("DatabaseMajor", "Database Major")
      Return _txt
    End Get
  End Property

  ''' <summary>
  ''' Visibility is decided by UserCodeCheckVisibility. No and Yes are final. OnView hides the field
  ''' only in Detail view, and only when its value is empty.
  ''' </summary>
  Public ReadOnly Property DatabaseMajor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DatabaseMajor")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' Integer compared with Nothing means compared with 0. For example, with OnView in
            ' Detail view, a DatabaseMajor of 0 hides the field and a value of 3 shows it. In
            ' design mode the getter returns 1, so the field shows.
            If DatabaseMajor = Nothing Then Return False Else Return True
          Else
            Return True
          End If
      End Select

      ' Reached for any CheckVisibilityEnum value other than No, Yes or OnView, which therefore
      ' hides the field.
      Return False
    End Get
  End Property

  ''' <summary>
  ''' A tooltip from UserDefinedToolTip wins; an empty or Nothing result falls back to "Enter
  ''' DatabaseMajor".
  ''' </summary>
  Public ReadOnly Property DatabaseMajor_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("DatabaseMajor")
      If _tt = "" Then _tt = "Enter DatabaseMajor"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'DatabaseMajor' does not match the type 'Integer' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'DatabaseMinor' does not match the type 'Integer' of its corresponding Property.
  ''' <summary>
  ''' Same pattern as DatabaseMajor, bound to column "DatabaseMinor" of "tblConfiguration".
  ''' </summary>
  <VSEditor("tblConfiguration", "DatabaseMinor")>
  Public Property DatabaseMinor As Integer
    Get
      If Bootstrapper.isDesignMode Then Return 1

      ' ItemModel is checked before LKConfigurationViewModel, so an unsaved edit in ItemModel is
      ' what the UI shows.
      If ItemModel IsNot Nothing Then Return ItemModel.DatabaseMinor
      ' If neither source exists, the getter ends without a Return and yields 0.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Integer)("DatabaseMinor")
    End Get
    Set(value As Integer)
      ' Needs a non-Nothing ItemModel, as the old value is read from it before the change is
      ' applied.
      Dim _old = ItemModel.DatabaseMinor
      If ChangePropertyValue(ItemModel.DatabaseMinor, value, "DatabaseMinor") Then
        RaisePropertyChanged("DatabaseMinor")
      End If
      ' Called even when ChangePropertyValue returned False, so it must cope with an old value
      ' equal to the current one.
      PropertyModified("DatabaseMinor", _old, True)
    End Set
  End Property

  Public ReadOnly Property DatabaseMinor_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("DatabaseMinor", _txt) = False Then _txt = EnsembleViewModel.GetTextString("DatabaseMinor", "Database Minor")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property DatabaseMinor_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("DatabaseMinor")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' A DatabaseMinor of 0 counts as empty here. In Detail view with OnView, a minor of 0
            ' is hidden, while in any other view mode it is shown.
            If DatabaseMinor = Nothing Then Return False Else Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property DatabaseMinor_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("DatabaseMinor")
      If _tt = "" Then _tt = "Enter DatabaseMinor"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'DatabaseMinor' does not match the type 'Integer' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'CompanyNo' does not match the type 'String' of its corresponding Property.
  ''' <summary>
  ''' MaxLength:=20 is passed to VSEditor for the "CompanyNo" column. The getter and setter
  ''' themselves do not truncate or check length.
  ''' </summary>
  <VSEditor("tblConfiguration", "CompanyNo", MaxLength:=20)>
  Public Property CompanyNo As String
    Get
      ' In design mode a readable placeholder string is returned instead of an empty value, so the
      ' bound control shows text.
      If Bootstrapper.isDesignMode Then Return "(CompanyNo Value)"

      If ItemModel IsNot Nothing Then Return ItemModel.CompanyNo
      ' With neither ItemModel nor LKConfigurationViewModel, the String getter falls through and
      ' returns Nothing.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of String)("CompanyNo")
    End Get
    Set(value As String)
      ' An incoming Nothing is ignored completely: ItemModel keeps its value, no event fires and
      ' PropertyModified is not called. An empty string is not Nothing, so it is stored like any
      ' other value.
      If value IsNot Nothing Then
        Dim _old = ItemModel.CompanyNo
        If ChangePropertyValue(ItemModel.CompanyNo, value, "CompanyNo") Then
          RaisePropertyChanged("CompanyNo")
        End If
        ' Inside the Nothing guard, unlike the numeric and Boolean setters, so a rejected Nothing
        ' leaves no modification record.
        PropertyModified("CompanyNo", _old, True)
      End If
    End Set
  End Property

  Public ReadOnly Property CompanyNo_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("CompanyNo", _txt) = False Then _txt = EnsembleViewModel.GetTextString("CompanyNo", "Company No")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property CompanyNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CompanyNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' VB string "=" treats Nothing and "" as equal, so a CompanyNo that is Nothing or
            ' empty is hidden in Detail view under OnView.
            If CompanyNo = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property CompanyNo_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("CompanyNo")
      If _tt = "" Then _tt = "Enter CompanyNo"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'CompanyNo' does not match the type 'String' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'VATNumber' does not match the type 'String' of its corresponding Property.
  ''' <summary>
  ''' Bound to column "VATNumber" with MaxLength:=20. Like CompanyNo, its setter ignores Nothing.
  ''' </summary>
  <VSEditor("tblConfiguration", "VATNumber", MaxLength:=20)>
  Public Property VATNumber As String
    Get
      If Bootstrapper.isDesignMode Then Return "(VATNumber Value)"

      If ItemModel IsNot Nothing Then Return ItemModel.VATNumber
      ' Returns whatever GetValue(Of String) yields for "VATNumber" when no ItemModel is loaded.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of String)("VATNumber")
    End Get
    Set(value As String)
      ' Only a non-Nothing value reaches ItemModel, so binding code cannot clear VATNumber to
      ' Nothing through this setter, only to "".
      If value IsNot Nothing Then
        Dim _old = ItemModel.VATNumber
        If ChangePropertyValue(ItemModel.VATNumber, value, "VATNumber") Then
          RaisePropertyChanged("VATNumber")
        End If
        PropertyModified("VATNumber", _old, True)
      End If
    End Set
  End Property

  Public ReadOnly Property VATNumber_Label As String
    Get
      Dim _txt As String = ""
      ' The default label text here is "VATNumber" with no space, unlike the spaced defaults of
      ' the other fields.
      If UserGetLabelDsc("VATNumber", _txt) = False Then _txt = EnsembleViewModel.GetTextString("VATNumber", "VATNumber")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property VATNumber_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("VATNumber")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' Both Nothing and "" hide the field in Detail view under OnView; any other text, even
            ' a single space, shows it.
            If VATNumber = "" Then Return False Else Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property VATNumber_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("VATNumber")
      If _tt = "" Then _tt = "Enter VATNumber"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'VATNumber' does not match the type 'String' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'LogoutPeriod' does not match the type 'Integer' of its corresponding Property.
  ''' <summary>
  ''' Integer setting bound to "LogoutPeriod". It follows the same read order and
  ''' change-notification sequence as DatabaseMajor.
  ''' </summary>
  <VSEditor("tblConfiguration", "LogoutPeriod")>
  Public Property LogoutPeriod As Integer
    Get
      If Bootstrapper.isDesignMode Then Return 1

      If ItemModel IsNot Nothing Then Return ItemModel.LogoutPeriod
      ' Falls through to 0 if no source object exists.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Integer)("LogoutPeriod")
    End Get
    Set(value As Integer)
      ' Reads the old LogoutPeriod from ItemModel, so ItemModel must be loaded before this setter
      ' is used.
      Dim _old = ItemModel.LogoutPeriod
      If ChangePropertyValue(ItemModel.LogoutPeriod, value, "LogoutPeriod") Then
        RaisePropertyChanged("LogoutPeriod")
      End If
      PropertyModified("LogoutPeriod", _old, True)
    End Set
  End Property

  Public ReadOnly Property LogoutPeriod_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("LogoutPeriod", _txt) = False Then _txt = EnsembleViewModel.GetTextString("LogoutPeriod", "Logout Period")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property LogoutPeriod_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LogoutPeriod")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' A LogoutPeriod of 0 counts as empty. For example, with OnView in Detail view, 0
            ' hides the field and 15 shows it.
            If LogoutPeriod = Nothing Then Return False Else Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property LogoutPeriod_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("LogoutPeriod")
      If _tt = "" Then _tt = "Enter LogoutPeriod"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'LogoutPeriod' does not match the type 'Integer' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'StartAcademicYearMonth' does not match the type 'Byte' of its corresponding Property.
  ''' <summary>
  ''' Byte-typed setting bound to "StartAcademicYearMonth". The Byte type limits stored values to
  ''' 0–255; nothing here narrows that range further.
  ''' </summary>
  <VSEditor("tblConfiguration", "StartAcademicYearMonth")>
  Public Property StartAcademicYearMonth As Byte
    Get
      ' Design mode returns 1, which the Byte return type accepts as a constant conversion.
      If Bootstrapper.isDesignMode Then Return 1

      If ItemModel IsNot Nothing Then Return ItemModel.StartAcademicYearMonth
      ' The fallback lookup is typed with Of Byte, matching the property, so GetValue must be able
      ' to supply a Byte for this key.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Byte)("StartAcademicYearMonth")
    End Get
    Set(value As Byte)
      ' Old value captured from ItemModel before the change, as in the other setters.
      Dim _old = ItemModel.StartAcademicYearMonth
      If ChangePropertyValue(ItemModel.StartAcademicYearMonth, value, "StartAcademicYearMonth") Then
        RaisePropertyChanged("StartAcademicYearMonth")
      End If
      PropertyModified("StartAcademicYearMonth", _old, True)
    End Set
  End Property

  Public ReadOnly Property StartAcademicYearMonth_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("StartAcademicYearMonth", _txt) = False Then _txt = EnsembleViewModel.GetTextString("StartAcademicYearMonth", "Start Academic Year Month")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property StartAcademicYearMonth_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartAcademicYearMonth")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' Both branches return True, so under OnView this field is shown in every view mode,
            ' even when its value is 0. Only No, or an unhandled enum value, hides it.
            Return True
          Else
            Return True
          End If
      End Select

      ' Reached only for CheckVisibilityEnum values not listed above.
      Return False
    End Get
  End Property

  Public ReadOnly Property StartAcademicYearMonth_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("StartAcademicYearMonth")
      If _tt = "" Then _tt = "Enter StartAcademicYearMonth"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'StartAcademicYearMonth' does not match the type 'Byte' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'StartSchoolYearMonth' does not match the type 'Byte' of its corresponding Property.
  ''' <summary>
  ''' Byte-typed setting bound to "StartSchoolYearMonth", built the same way as
  ''' StartAcademicYearMonth.
  ''' </summary>
  <VSEditor("tblConfiguration", "StartSchoolYearMonth")>
  Public Property StartSchoolYearMonth As Byte
    Get
      ' Placeholder of 1 in design mode, so the designer shows a non-zero number.
      If Bootstrapper.isDesignMode Then Return 1

      If ItemModel IsNot Nothing Then Return ItemModel.StartSchoolYearMonth
      ' If neither ItemModel nor LKConfigurationViewModel exists, the getter yields Byte's default
      ' of 0.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Byte)("StartSchoolYearMonth")
    End Get
    Set(value As Byte)
      Dim _old = ItemModel.StartSchoolYearMonth
      If ChangePropertyValue(ItemModel.StartSchoolYearMonth, value, "StartSchoolYearMonth") Then
        RaisePropertyChanged("StartSchoolYearMonth")
      End If
      ' PropertyModified runs on every assignment, changed or not, after any change event.
      PropertyModified("StartSchoolYearMonth", _old, True)
    End Set
  End Property

  Public ReadOnly Property StartSchoolYearMonth_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("StartSchoolYearMonth", _txt) = False Then _txt = EnsembleViewModel.GetTextString("StartSchoolYearMonth", "Start School Year Month")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property StartSchoolYearMonth_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("StartSchoolYearMonth")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' As with StartAcademicYearMonth, OnView never hides this field: a value of 0 in
            ' Detail view is still shown.
            Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property StartSchoolYearMonth_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("StartSchoolYearMonth")
      If _tt = "" Then _tt = "Enter StartSchoolYearMonth"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'StartSchoolYearMonth' does not match the type 'Byte' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'UseArea' does not match the type 'Boolean' of its corresponding Property.
  ''' <summary>
  ''' Boolean setting bound to "UseArea". In design mode, and when no source object exists, it reads
  ''' as False.
  ''' </summary>
  <VSEditor("tblConfiguration", "UseArea")>
  Public Property UseArea As Boolean
    Get
      ' Design mode returns False rather than True, so a check box bound here appears unchecked in
      ' the designer.
      If Bootstrapper.isDesignMode Then Return False

      If ItemModel IsNot Nothing Then Return ItemModel.UseArea
      ' With neither source present, the getter falls through and yields False, the same as an
      ' explicit False.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseArea")
    End Get
    Set(value As Boolean)
      Dim _old = ItemModel.UseArea
      If ChangePropertyValue(ItemModel.UseArea, value, "UseArea") Then
        RaisePropertyChanged("UseArea")
      End If
      ' PropertyModified receives the Boolean as it was before ChangePropertyValue ran.
      PropertyModified("UseArea", _old, True)
    End Set
  End Property

  Public ReadOnly Property UseArea_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("UseArea", _txt) = False Then _txt = EnsembleViewModel.GetTextString("UseArea", "Use Area")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property UseArea_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UseArea")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' OnView shows the field in every view mode, whether the flag is True or False; the
            ' Boolean value plays no part in visibility.
            Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property UseArea_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("UseArea")
      If _tt = "" Then _tt = "Enter UseArea"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'UseArea' does not match the type 'Boolean' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'UseDepartment' does not match the type 'Boolean' of its corresponding Property.
  ''' <summary>
  ''' Boolean setting bound to "UseDepartment", with the same read order as UseArea.
  ''' </summary>
  <VSEditor("tblConfiguration", "UseDepartment")>
  Public Property UseDepartment As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      If ItemModel IsNot Nothing Then Return ItemModel.UseDepartment
      ' Fallback lookup by the key "UseDepartment" through GetValue(Of Boolean).
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseDepartment")
    End Get
    Set(value As Boolean)
      Dim _old = ItemModel.UseDepartment
      If ChangePropertyValue(ItemModel.UseDepartment, value, "UseDepartment") Then
        RaisePropertyChanged("UseDepartment")
      End If
      ' Runs even if the flag was set to its current value.
      PropertyModified("UseDepartment", _old, True)
    End Set
  End Property

  Public ReadOnly Property UseDepartment_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("UseDepartment", _txt) = False Then _txt = EnsembleViewModel.GetTextString("UseDepartment", "Use Department")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property UseDepartment_Visible As Boolean
    Get
      ' A False flag does not hide the field: no branch below looks at UseDepartment's value.
      Select Case UserCodeCheckVisibility("UseDepartment")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property UseDepartment_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("UseDepartment")
      If _tt = "" Then _tt = "Enter UseDepartment"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'UseDepartment' does not match the type 'Boolean' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'UseGroups' does not match the type 'Boolean' of its corresponding Property.
  ''' <summary>
  ''' Boolean setting bound to "UseGroups".
  ''' </summary>
  <VSEditor("tblConfiguration", "UseGroups")>
  Public Property UseGroups As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      If ItemModel IsNot Nothing Then Return ItemModel.UseGroups
      ' Used only when ItemModel is Nothing; the getter ends without a Return, giving False, if
      ' this is Nothing too.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseGroups")
    End Get
    Set(value As Boolean)
      Dim _old = ItemModel.UseGroups
      If ChangePropertyValue(ItemModel.UseGroups, value, "UseGroups") Then
        RaisePropertyChanged("UseGroups")
      End If
      ' Runs after any change event, once per assignment.
      PropertyModified("UseGroups", _old, True)
    End Set
  End Property

  Public ReadOnly Property UseGroups_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("UseGroups", _txt) = False Then _txt = EnsembleViewModel.GetTextString("UseGroups", "Use Groups")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property UseGroups_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UseGroups")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            ' OnView, in Detail view or any other, shows the field.
            Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property UseGroups_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("UseGroups")
      If _tt = "" Then _tt = "Enter UseGroups"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'UseGroups' does not match the type 'Boolean' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'UseFaculty' does not match the type 'Boolean' of its corresponding Property.
  ''' <summary>
  ''' Boolean setting bound to "UseFaculty".
  ''' </summary>
  <VSEditor("tblConfiguration", "UseFaculty")>
  Public Property UseFaculty As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      If ItemModel IsNot Nothing Then Return ItemModel.UseFaculty
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseFaculty")
    End Get
    Set(value As Boolean)
      ' ItemModel must be loaded for this setter to run; the getter's fallback source is not used
      ' here.
      Dim _old = ItemModel.UseFaculty
      If ChangePropertyValue(ItemModel.UseFaculty, value, "UseFaculty") Then
        RaisePropertyChanged("UseFaculty")
      End If
      ' Called with the old value and True, whether or not ChangePropertyValue reported a change.
      PropertyModified("UseFaculty", _old, True)
    End Set
  End Property

  Public ReadOnly Property UseFaculty_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("UseFaculty", _txt) = False Then _txt = EnsembleViewModel.GetTextString("UseFaculty", "Use Faculty")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property UseFaculty_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UseFaculty")
        ' Only No, or a value outside the three listed cases, returns False; Yes and OnView both
        ' show the field.
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property UseFaculty_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("UseFaculty")
      If _tt = "" Then _tt = "Enter UseFaculty"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'UseFaculty' does not match the type 'Boolean' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'UseEthnicGroups' does not match the type 'Boolean' of its corresponding Property.
  ''' <summary>
  ''' Boolean setting bound to "UseEthnicGroups".
  ''' </summary>
  <VSEditor("tblConfiguration", "UseEthnicGroups")>
  Public Property UseEthnicGroups As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      If ItemModel IsNot Nothing Then Return ItemModel.UseEthnicGroups
      ' Falls back to LKConfigurationViewModel under the same key as the column name passed to
      ' VSEditor.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UseEthnicGroups")
    End Get
    Set(value As Boolean)
      Dim _old = ItemModel.UseEthnicGroups
      If ChangePropertyValue(ItemModel.UseEthnicGroups, value, "UseEthnicGroups") Then
        RaisePropertyChanged("UseEthnicGroups")
      End If
      ' Old value recorded for every assignment, including no-op ones.
      PropertyModified("UseEthnicGroups", _old, True)
    End Set
  End Property

  Public ReadOnly Property UseEthnicGroups_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("UseEthnicGroups", _txt) = False Then _txt = EnsembleViewModel.GetTextString("UseEthnicGroups", "Use Ethnic Groups")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property UseEthnicGroups_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UseEthnicGroups")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            Return True
          Else
            Return True
          End If
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property UseEthnicGroups_ToolTip As String
    Get
      Dim _tt As String
      _tt = UserDefinedToolTip("UseEthnicGroups")
      If _tt = "" Then _tt = "Enter UseEthnicGroups"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'UseEthnicGroups' does not match the type 'Boolean' of its corresponding Property.

#Disable Warning BC30029 ' Return type of Function 'UsePupilSchools' does not match the type 'Boolean' of its corresponding Property.
  ''' <summary>
  ''' Boolean setting bound to "UsePupilSchools", the last of the settings exposed here.
  ''' </summary>
  <VSEditor("tblConfiguration", "UsePupilSchools")>
  Public Property UsePupilSchools As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False

      If ItemModel IsNot Nothing Then Return ItemModel.UsePupilSchools
      ' Same fallback as the other Boolean settings: LKConfigurationViewModel when there is no
      ' ItemModel, and False when neither exists.
      If Me.LKConfigurationViewModel IsNot Nothing Then Return Me.LKConfigurationViewModel.GetValue(Of Boolean)("UsePupilSchools")
    End Get
    Set(value As Boolean)
      Dim _old = ItemModel.UsePupilSchools
      If ChangePropertyValue(ItemModel.UsePupilSchools, value, "UsePupilSchools") Then
        RaisePropertyChanged("UsePupilSchools")
      End If
      ' Runs after the optional change event, with the value captured before ChangePropertyValue.
      PropertyModified("UsePupilSchools", _old, True)
    End Set
  End Property

  Public ReadOnly Property UsePupilSchools_Label As String
    Get
      Dim _txt As String = ""
      If UserGetLabelDsc("UsePupilSchools", _txt) = False Then _txt = EnsembleViewModel.GetTextString("UsePupilSchools", "Use Pupil Schools")
      Return _txt
    End Get
  End Property

  Public ReadOnly Property UsePupilSchools_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UsePupilSchools")
        Case TortenixCoreEnums.CheckVisibilityEnum.No : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.OnView
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
            Return True
          Else
            Return True
          End If
      End Select

      ' Reached only for CheckVisibilityEnum values not handled above, and hides the field.
      Return False
    End Get
  End Property

  Public ReadOnly Property UsePupilSchools_ToolTip As String
    Get
      Dim _tt As String
      ' An empty or Nothing result from UserDefinedToolTip falls back to "Enter UsePupilSchools".
      _tt = UserDefinedToolTip("UsePupilSchools")
      If _tt = "" Then _tt = "Enter UsePupilSchools"
      Return _tt
    End Get
  End Property
#Enable Warning BC30029 ' Return type of Function 'UsePupilSchools' does not match the type 'Boolean' of its corresponding Property.

#End Region

End Class
