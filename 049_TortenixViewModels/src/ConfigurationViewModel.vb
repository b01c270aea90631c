' Exposes the fields of a ConfigurationModel record as bindable properties on a record-card view
' model, each with companion label, visibility and (for all but Language) tooltip properties. The
' record's fields are a key, business name, postal address, phone, email, culture code and
' language key. Every value getter resolves in the same order: a fixed placeholder when
' Bootstrapper reports design mode, then the loaded ItemModel, then a named-column lookup on
' LKConfigurationViewModel, and finally Nothing. Setters pass the new value to
' ChangePropertyValue, raise PropertyChanged only when that call returns True, and then always
' hand the pre-assignment value to PropertyModified. Setters dereference ItemModel without a
' check, so a record must be loaded before any field is assigned.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.ComponentModel
Imports Tortenix.Core.ViewModels
Partial Public Class ConfigurationViewModel : Inherits RecordCardBaseViewModel(Of ConfigurationModel)

  Private m_Language_LanguageLK As LKLanguageViewModel
  Private m_APIKey1 As String
  Private m_APIKey2 As String
  Private m_MediaData As Byte()
  Private m_ContentType As String

#Region "View Model Properties"


#Region "Configuration"
  ''' <summary>
  ''' Gets or sets the Configuration Field
  ''' </summary>
  <VSEditor("tblConfiguration", "Configuration")>
  Public Property Configuration As Guid
    Get
      ' Design mode is tested first, so a designer surface gets a value without ItemModel or the
      ' lookup view model being touched.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The loaded record wins; the lookup view model is consulted only when ItemModel is
        ' Nothing, and for this key it is read from the lookup's "ID" column rather than a column
        ' named after the property.
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Configuration
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          Return LKConfigurationViewModel.GetValue(Of Guid)("ID")
        Else
          ' Because the property type is Guid, returning Nothing yields Guid's default value
          ' rather than a null reference, so bindings never see null here.
          Return Nothing
        End If
      End If
    End Get
    Set(value As Guid)
      ' The old value is read before ChangePropertyValue runs so that PropertyModified receives
      ' what the field held prior to this assignment; ItemModel must already be set or this line
      ' throws.
      Dim l_Old = Me.ItemModel.Configuration
      ' Only a True result from ChangePropertyValue raises the notification, but PropertyModified
      ' on the next line is called either way, including when the same value is assigned again.
      If ChangePropertyValue(Me.ItemModel.Configuration, value, "Configuration") Then RaisePropertyChanged("Configuration")
      Me.PropertyModified("Configuration", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property Configuration_Label As String
    Get
      ' Starts empty; if UserGetLabelDsc returns True, l_Label is returned exactly as the hook
      ' left it, otherwise the text is looked up under the field key with the English default as
      ' fallback.
      Dim l_Label As String = ""
      If UserGetLabelDsc("Configuration", l_Label) = False Then
        l_Label = EnsembleViewModel.GetTextString("Configuration", "Configuration")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property Configuration_Visible As Boolean
    Get
      ' Maps the hook's answer to a Boolean: NoOverride gives False, HardCodeYes gives True, and
      ' Variable gives True in view mode and in every other mode; any enum value not listed falls
      ' through to the final False.
      Select Case UserCodeCheckVisibility("Configuration")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Configuration_ToolTip As String
    Get
      ' VB's = operator treats Nothing as equal to "", so both a Nothing and an empty result from
      ' the hook are replaced by the default prompt.
      Dim l_ToolTip As String = UserDefinedToolTip("Configuration")
      If l_ToolTip = "" Then l_ToolTip = "Enter Configuration"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "BusinessName"
  ''' <summary>
  ''' Gets or sets the BusinessName Field
  ''' </summary>
  <VSEditor("tblConfiguration", "BusinessName", MaxLength:=128)>
  Public Property BusinessName As String
    Get
      ' A readable placeholder is returned at design time so the designer shows which field the
      ' control is bound to.
      If Bootstrapper.isDesignMode Then
        Return "(BusinessName Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.BusinessName
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' With no loaded record, the value comes from the lookup's "BusinessName" column typed
          ' as String.
          Return LKConfigurationViewModel.GetValue(Of String)("BusinessName")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing assignment is dropped before anything happens, so no notification and no
      ' PropertyModified call occur; to clear the field, assign "" instead.
      If value Is Nothing Then Exit Property
      ' Captured before the change so the modification record holds the previous business name.
      Dim l_Old = Me.ItemModel.BusinessName
      If ChangePropertyValue(Me.ItemModel.BusinessName, value, "BusinessName") Then RaisePropertyChanged("BusinessName")
      Me.PropertyModified("BusinessName", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property BusinessName_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("BusinessName", l_Label) = False Then
        ' Fallback text uses the field name as key and "Business Name" as the default when no
        ' localized text exists.
        l_Label = EnsembleViewModel.GetTextString("BusinessName", "Business Name")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property BusinessName_Visible As Boolean
    Get
      ' Unlike the key field, the Variable case here hides an empty value in view mode.
      Select Case UserCodeCheckVisibility("BusinessName")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Worked example: the hook returns Variable, ViewMode is ViewMode and BusinessName is
            ' "" or Nothing (equal under VB's =), so this returns False; with "Acme" it returns
            ' True, and in any other view mode the field shows even when empty.
            If Me.BusinessName = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property BusinessName_ToolTip As String
    Get
      ' Hook text wins when it is non-empty; otherwise "Enter BusinessName" is used.
      Dim l_ToolTip As String = UserDefinedToolTip("BusinessName")
      If l_ToolTip = "" Then l_ToolTip = "Enter BusinessName"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "AddressLine1"
  ''' <summary>
  ''' Gets or sets the AddressLine1 Field
  ''' </summary>
  <VSEditor("tblConfiguration", "AddressLine1", MaxLength:=50)>
  Public Property AddressLine1 As String
    Get
      ' Same design-time placeholder pattern as the other string fields.
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine1 Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.AddressLine1
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Falls back to the lookup's "AddressLine1" column when no ItemModel is loaded.
          Return LKConfigurationViewModel.GetValue(Of String)("AddressLine1")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored; "" is the way to blank this line of the address.
      If value Is Nothing Then Exit Property
      ' The previous address line is kept for PropertyModified, which runs even when
      ' ChangePropertyValue reports no change.
      Dim l_Old = Me.ItemModel.AddressLine1
      If ChangePropertyValue(Me.ItemModel.AddressLine1, value, "AddressLine1") Then RaisePropertyChanged("AddressLine1")
      Me.PropertyModified("AddressLine1", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property AddressLine1_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("AddressLine1", l_Label) = False Then
        l_Label = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' In view mode an empty first address line is hidden; in other modes it is always
            ' shown so it can be filled in.
            If Me.AddressLine1 = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AddressLine1_ToolTip As String
    Get
      ' Empty or Nothing hook text falls back to "Enter AddressLine1".
      Dim l_ToolTip As String = UserDefinedToolTip("AddressLine1")
      If l_ToolTip = "" Then l_ToolTip = "Enter AddressLine1"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "AddressLine2"
  ''' <summary>
  ''' Gets or sets the AddressLine2 Field
  ''' </summary>
  <VSEditor("tblConfiguration", "AddressLine2", MaxLength:=50)>
  Public Property AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(AddressLine2 Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.AddressLine2
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Lookup fallback reads the "AddressLine2" column.
          Return LKConfigurationViewModel.GetValue(Of String)("AddressLine2")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Assignments of Nothing leave the stored value, notification state and modification log
      ' untouched.
      If value Is Nothing Then Exit Property
      ' The old value is captured first because ChangePropertyValue may replace the model's value.
      Dim l_Old = Me.ItemModel.AddressLine2
      If ChangePropertyValue(Me.ItemModel.AddressLine2, value, "AddressLine2") Then RaisePropertyChanged("AddressLine2")
      Me.PropertyModified("AddressLine2", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property AddressLine2_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("AddressLine2", l_Label) = False Then
        l_Label = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' An address with no second line, e.g. AddressLine2 = "", hides this row in view mode
            ' while AddressLine1 may still be visible.
            If Me.AddressLine2 = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property AddressLine2_ToolTip As String
    Get
      ' Tooltip override from the user hook; default is "Enter AddressLine2".
      Dim l_ToolTip As String = UserDefinedToolTip("AddressLine2")
      If l_ToolTip = "" Then l_ToolTip = "Enter AddressLine2"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "Town"
  ''' <summary>
  ''' Gets or sets the Town Field
  ''' </summary>
  <VSEditor("tblConfiguration", "Town", MaxLength:=50)>
  Public Property Town As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(Town Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Town
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Town is read from the lookup's "Town" column when there is no loaded record.
          Return LKConfigurationViewModel.GetValue(Of String)("Town")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Guard against Nothing keeps the setter from passing a null into ChangePropertyValue or
      ' logging a change.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.Town
      If ChangePropertyValue(Me.ItemModel.Town, value, "Town") Then RaisePropertyChanged("Town")
      Me.PropertyModified("Town", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property Town_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("Town", l_Label) = False Then
        ' The localization key and default caption are both "Town".
        l_Label = EnsembleViewModel.GetTextString("Town", "Town")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Hidden in view mode only when Town is empty or Nothing; the HardCodeYes override
            ' shows it regardless.
            If Me.Town = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property Town_ToolTip As String
    Get
      ' "Enter Town" is the fallback tooltip.
      Dim l_ToolTip As String = UserDefinedToolTip("Town")
      If l_ToolTip = "" Then l_ToolTip = "Enter Town"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "County"
  ''' <summary>
  ''' Gets or sets the County Field
  ''' </summary>
  <VSEditor("tblConfiguration", "County", MaxLength:=50)>
  Public Property County As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(County Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.County
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Lookup fallback reads the "County" column as String.
          Return LKConfigurationViewModel.GetValue(Of String)("County")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored here, as with every string field in this class.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.County
      If ChangePropertyValue(Me.ItemModel.County, value, "County") Then RaisePropertyChanged("County")
      ' Called after the change attempt, with the value captured before it.
      Me.PropertyModified("County", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property County_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("County", l_Label) = False Then
        l_Label = EnsembleViewModel.GetTextString("County", "County")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property County_Visible As Boolean
    Get
      ' Same three-way mapping as the other fields: NoOverride hides, HardCodeYes shows, Variable
      ' shows unless the field is empty in view mode.
      Select Case UserCodeCheckVisibility("County")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Example: County = Nothing in view mode returns False because Nothing = "" is True in
            ' VB.
            If Me.County = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property County_ToolTip As String
    Get
      ' Default prompt is "Enter County" when the hook supplies nothing.
      Dim l_ToolTip As String = UserDefinedToolTip("County")
      If l_ToolTip = "" Then l_ToolTip = "Enter County"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "RegionOrState"
  ''' <summary>
  ''' Gets or sets the RegionOrState Field
  ''' </summary>
  <VSEditor("tblConfiguration", "RegionOrState", MaxLength:=50)>
  Public Property RegionOrState As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(RegionOrState Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.RegionOrState
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Reads the "RegionOrState" column from the lookup view model.
          Return LKConfigurationViewModel.GetValue(Of String)("RegionOrState")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' A Nothing value exits before the old value is read, so ItemModel is not touched in that
      ' case.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.RegionOrState
      If ChangePropertyValue(Me.ItemModel.RegionOrState, value, "RegionOrState") Then RaisePropertyChanged("RegionOrState")
      Me.PropertyModified("RegionOrState", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property RegionOrState_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("RegionOrState", l_Label) = False Then
        ' Default caption "Region Or State".
        l_Label = EnsembleViewModel.GetTextString("RegionOrState", "Region Or State")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property RegionOrState_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("RegionOrState")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' An empty region hides the row only in view mode.
            If Me.RegionOrState = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property RegionOrState_ToolTip As String
    Get
      ' Hook tooltip first, then "Enter RegionOrState".
      Dim l_ToolTip As String = UserDefinedToolTip("RegionOrState")
      If l_ToolTip = "" Then l_ToolTip = "Enter RegionOrState"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "CountryCode"
  ''' <summary>
  ''' Gets or sets the CountryCode Field
  ''' </summary>
  <VSEditor("tblConfiguration", "CountryCode", MaxLength:=3)>
  Public Property CountryCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CountryCode Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.CountryCode
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' The country code comes from the lookup's "CountryCode" column when no ItemModel is
          ' loaded.
          Return LKConfigurationViewModel.GetValue(Of String)("CountryCode")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Only non-Nothing values are applied; the setter itself performs no length or format check
      ' on the code.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.CountryCode
      If ChangePropertyValue(Me.ItemModel.CountryCode, value, "CountryCode") Then RaisePropertyChanged("CountryCode")
      ' PropertyModified gets the old code even when the new one equals it.
      Me.PropertyModified("CountryCode", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property CountryCode_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("CountryCode", l_Label) = False Then
        ' Default caption "Country Code".
        l_Label = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Empty country code is hidden in view mode and shown in any other mode.
            If Me.CountryCode = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property CountryCode_ToolTip As String
    Get
      ' Falls back to "Enter CountryCode".
      Dim l_ToolTip As String = UserDefinedToolTip("CountryCode")
      If l_ToolTip = "" Then l_ToolTip = "Enter CountryCode"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "PostCode"
  ''' <summary>
  ''' Gets or sets the PostCode Field
  ''' </summary>
  <VSEditor("tblConfiguration", "PostCode", MaxLength:=9)>
  Public Property PostCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(PostCode Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.PostCode
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Lookup fallback reads the "PostCode" column.
          Return LKConfigurationViewModel.GetValue(Of String)("PostCode")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing leaves the post code unchanged; "" clears it.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.PostCode
      If ChangePropertyValue(Me.ItemModel.PostCode, value, "PostCode") Then RaisePropertyChanged("PostCode")
      Me.PropertyModified("PostCode", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property PostCode_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("PostCode", l_Label) = False Then
        ' Default caption "Post Code".
        l_Label = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Example: PostCode "" in view mode returns False, while the same empty value in an
            ' editing mode returns True.
            If Me.PostCode = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property PostCode_ToolTip As String
    Get
      ' Default prompt "Enter PostCode".
      Dim l_ToolTip As String = UserDefinedToolTip("PostCode")
      If l_ToolTip = "" Then l_ToolTip = "Enter PostCode"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "TelNo"
  ''' <summary>
  ''' Gets or sets the TelNo Field
  ''' </summary>
  <VSEditor("tblConfiguration", "TelNo", MaxLength:=20)>
  Public Property TelNo As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(TelNo Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.TelNo
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Telephone number read from the lookup's "TelNo" column when no record is loaded.
          Return LKConfigurationViewModel.GetValue(Of String)("TelNo")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing is ignored, so a binding that pushes null does not clear the stored number.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.TelNo
      If ChangePropertyValue(Me.ItemModel.TelNo, value, "TelNo") Then RaisePropertyChanged("TelNo")
      Me.PropertyModified("TelNo", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property TelNo_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("TelNo", l_Label) = False Then
        ' Default caption "Tel No".
        l_Label = EnsembleViewModel.GetTextString("TelNo", "Tel No")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property TelNo_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("TelNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Empty telephone number is hidden in view mode only.
            If Me.TelNo = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property TelNo_ToolTip As String
    Get
      ' Hook tooltip, else "Enter TelNo".
      Dim l_ToolTip As String = UserDefinedToolTip("TelNo")
      If l_ToolTip = "" Then l_ToolTip = "Enter TelNo"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "EmailAddress"
  ''' <summary>
  ''' Gets or sets the EmailAddress Field
  ''' </summary>
  <VSEditor("tblConfiguration", "EmailAddress", MaxLength:=128)>
  Public Property EmailAddress As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(EmailAddress Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.EmailAddress
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Falls back to the "EmailAddress" lookup column.
          Return LKConfigurationViewModel.GetValue(Of String)("EmailAddress")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' The setter only rejects Nothing; the address text is stored as given.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.EmailAddress
      If ChangePropertyValue(Me.ItemModel.EmailAddress, value, "EmailAddress") Then RaisePropertyChanged("EmailAddress")
      Me.PropertyModified("EmailAddress", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property EmailAddress_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("EmailAddress", l_Label) = False Then
        ' Default caption "Email Address".
        l_Label = EnsembleViewModel.GetTextString("EmailAddress", "Email Address")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property EmailAddress_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EmailAddress")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Hidden in view mode when no email address is stored.
            If Me.EmailAddress = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property EmailAddress_ToolTip As String
    Get
      ' Default tooltip "Enter EmailAddress".
      Dim l_ToolTip As String = UserDefinedToolTip("EmailAddress")
      If l_ToolTip = "" Then l_ToolTip = "Enter EmailAddress"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "CultureCode"
  ''' <summary>
  ''' Gets or sets the CultureCode Field
  ''' </summary>
  <VSEditor("tblConfiguration", "CultureCode", MaxLength:=20)>
  Public Property CultureCode As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CultureCode Value)"
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.CultureCode
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' Culture code read from the lookup's "CultureCode" column as a String, not parsed into
          ' a culture object.
          Return LKConfigurationViewModel.GetValue(Of String)("CultureCode")
        Else
          Return Nothing
        End If
      End If
    End Get
    Set(value As String)
      ' Nothing assignments are ignored; any non-Nothing string is stored as-is.
      If value Is Nothing Then Exit Property
      Dim l_Old = Me.ItemModel.CultureCode
      If ChangePropertyValue(Me.ItemModel.CultureCode, value, "CultureCode") Then RaisePropertyChanged("CultureCode")
      Me.PropertyModified("CultureCode", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property CultureCode_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("CultureCode", l_Label) = False Then
        ' Default caption "Culture Code".
        l_Label = EnsembleViewModel.GetTextString("CultureCode", "Culture Code")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property CultureCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CultureCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            ' Empty culture code hides the field in view mode.
            If Me.CultureCode = "" Then Return False
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property CultureCode_ToolTip As String
    Get
      ' Default tooltip "Enter CultureCode".
      Dim l_ToolTip As String = UserDefinedToolTip("CultureCode")
      If l_ToolTip = "" Then l_ToolTip = "Enter CultureCode"
      Return l_ToolTip
    End Get
  End Property

#End Region

#Region "Language"
  ''' <summary>
  ''' Gets or sets the Language Field
  ''' </summary>
  <VSEditor("tblConfiguration", "Language")>
  Public Property Language As Guid
    Get
      ' Design mode returns a fixed Guid so no model or lookup is touched at design time.
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If Me.ItemModel IsNot Nothing Then
          Return Me.ItemModel.Language
        ElseIf LKConfigurationViewModel IsNot Nothing Then
          ' The lookup fallback reads the "Language" column typed as Guid.
          Return LKConfigurationViewModel.GetValue(Of Guid)("Language")
        Else
          ' As with the key field, Nothing here becomes Guid's default value.
          Return Nothing
        End If
      End If
    End Get
    Set(value As Guid)
      ' Guid is a value type, so there is no Nothing guard: every assignment reaches
      ' ChangePropertyValue and is reported to PropertyModified.
      Dim l_Old = Me.ItemModel.Language
      If ChangePropertyValue(Me.ItemModel.Language, value, "Language") Then RaisePropertyChanged("Language")
      Me.PropertyModified("Language", l_Old, True)
    End Set
  End Property

  Public ReadOnly Property Language_Label As String
    Get
      Dim l_Label As String = ""
      If UserGetLabelDsc("Language", l_Label) = False Then
        ' Key and default caption are both "Language".
        l_Label = EnsembleViewModel.GetTextString("Language", "Language")
      End If
      Return l_Label
    End Get
  End Property

  Public ReadOnly Property Language_Visible As Boolean
    Get
      ' For this Guid field the Variable case never checks emptiness, so it returns True in every
      ' view mode, the same as HardCodeYes.
      Select Case UserCodeCheckVisibility("Language")
        Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.HardCodeYes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Variable
          If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
            Return True
          Else
            Return True
          End If
      End Select
      Return False
    End Get
  End Property

#End Region

#End Region

End Class
