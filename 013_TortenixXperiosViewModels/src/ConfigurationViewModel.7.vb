Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Imports Tortenix.Xperios.DataProxy
Imports System.Threading

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' The class wraps a single ConfigurationModel held in ItemModel. Each setting follows the same
    ''' pattern: a value property mapped by VSEditor to a tblConfiguration column, plus _Label,
    ''' _Visible and _ToolTip properties for the view to bind. While ItemModel is Nothing, getters
    ''' return defaults and setters do nothing.
    ''' </summary>
    <VSEditor("tblConfiguration", "Configuration")>
    Public Property Configuration As Guid
        Get
            ' Design mode is tested before ItemModel so that the designer gets a placeholder even
            ' though no record is loaded.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Configuration
            Else
                ' Guid is a value type, so Nothing here yields its default value instead of a null
                ' reference.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Without a loaded model the assignment is dropped, and no notification or
            ' modification record is raised.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue so that PropertyModified receives the value
                ' as it was before the assignment.
                Dim oldValue As Guid = ItemModel.Configuration
                ' Change notification is raised only when ChangePropertyValue reports a change.
                ' Assigning the current value raises nothing.
                If ChangePropertyValue(ItemModel.Configuration, value, "Configuration") Then
                    RaisePropertyChanged("Configuration")
                End If
                ' This runs on every assignment while a model is loaded, whether or not
                ' ChangePropertyValue reported a change. Assigning the same value still produces a
                ' modification call.
                PropertyModified("Configuration", oldValue, True)
            End If
        End Set
    End Property

    ' Configuration Property
    Public ReadOnly Property Configuration_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            ' A user-defined label takes priority. In the language lookup, the first argument is
            ' the key (the property name) and the second is the fallback text.
            If UserGetLabelDsc("Configuration", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Configuration", "Configuration")
            End If
            Return strLabel
        End Get
    End Property

    ' Configuration_Visible Property
    Public ReadOnly Property Configuration_Visible As Boolean
        Get
            ' Define Configuration_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("Configuration")
            ' Hide and Show from user code take priority over the view-mode default. Any enum
            ' value other than the three listed here hides the property.
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.RecordCardModeEnum.Create, TortenixCoreEnums.RecordCardModeEnum.Edit
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                        ' In any mode other than Create or Edit, including View, no value is
                        ' checked. Control falls through to the final Return True, so the field is
                        ' shown whatever Guid it holds.
                        Case Else
                            ' By default, property is visible
                            ' only if it has a defined value.
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' Configuration_ToolTip Property
    Public ReadOnly Property Configuration_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("Configuration")
            ' Comparing with "" is also True when UserDefinedToolTip returns Nothing, so either
            ' result falls back to the language string.
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("Configuration_ToolTip", "Enter Configuration")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=3 is declared only on the attribute. The setter below does not check the length
    ''' itself.
    ''' </summary>
    <VSEditor("tblConfiguration", "CountryCode", MaxLength:=3)>
    Public Property CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CountryCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this setter can never clear the code to Nothing.
            ' Assigning "" is the way to empty it.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.CountryCode
                If ChangePropertyValue(ItemModel.CountryCode, value, "CountryCode") Then
                    RaisePropertyChanged("CountryCode")
                End If
                PropertyModified("CountryCode", oldValue, True)
            End If
        End Set
    End Property

    ' CountryCode Property
    Public ReadOnly Property CountryCode_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("CountryCode", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return strLabel
        End Get
    End Property

    ' CountryCode_Visible Property
    Public ReadOnly Property CountryCode_Visible As Boolean
        Get
            ' Define CountryCode_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CountryCode")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' In Visual Basic, comparing a string with "" is also True when the string
                        ' is Nothing, so both an empty and a Nothing code hide the field here. A
                        ' single space is not equal to "" and stays visible. Only View mode hides
                        ' it; Create, Edit and any other mode fall to Case Else and show it.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.CountryCode = "" Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' CountryCode_ToolTip Property
    Public ReadOnly Property CountryCode_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("CountryCode")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("CountryCode_ToolTip", "Enter Country Code")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=50 is declared on the attribute; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblConfiguration", "County", MaxLength:=50)>
    Public Property County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.County
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as well. Assign "" to clear the county.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.County
                If ChangePropertyValue(ItemModel.County, value, "County") Then
                    RaisePropertyChanged("County")
                End If
                PropertyModified("County", oldValue, True)
            End If
        End Set
    End Property

    ' County Property
    Public ReadOnly Property County_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("County", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return strLabel
        End Get
    End Property

    ' County_Visible Property
    Public ReadOnly Property County_Visible As Boolean
        Get
            ' Define County_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("County")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' An empty or Nothing county is hidden in View mode; every other mode
                        ' shows the field.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.County = "" Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' County_ToolTip Property
    Public ReadOnly Property County_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("County")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("County_ToolTip", "Enter County")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' A plain Boolean, so there is no unset state for this setting.
    ''' </summary>
    <VSEditor("tblConfiguration", "CreditsRequireAuthorisation")>
    Public Property CreditsRequireAuthorisation As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CreditsRequireAuthorisation
            Else
                ' False is returned without a model, the same as an unset flag, so the two cases
                ' cannot be told apart from this getter.
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.CreditsRequireAuthorisation
                If ChangePropertyValue(ItemModel.CreditsRequireAuthorisation, value, "CreditsRequireAuthorisation") Then
                    RaisePropertyChanged("CreditsRequireAuthorisation")
                End If
                PropertyModified("CreditsRequireAuthorisation", oldValue, True)
            End If
        End Set
    End Property

    ' CreditsRequireAuthorisation Property
    Public ReadOnly Property CreditsRequireAuthorisation_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("CreditsRequireAuthorisation", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CreditsRequireAuthorisation", "Credits Require Authorisation")
            End If
            Return strLabel
        End Get
    End Property

    ' CreditsRequireAuthorisation_Visible Property
    Public ReadOnly Property CreditsRequireAuthorisation_Visible As Boolean
        Get
            ' Define CreditsRequireAuthorisation_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CreditsRequireAuthorisation")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.RecordCardModeEnum.Create, TortenixCoreEnums.RecordCardModeEnum.Edit
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                        ' In View mode no value is checked, so the field is shown whether the flag
                        ' is True or False.
                        Case Else
                            ' By default, property is visible
                            ' only if it has a defined value.
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' CreditsRequireAuthorisation_ToolTip Property
    Public ReadOnly Property CreditsRequireAuthorisation_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("CreditsRequireAuthorisation")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("CreditsRequireAuthorisation_ToolTip", "Enter Credits Require Authorisation")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is declared on the attribute; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblConfiguration", "CultureCode", MaxLength:=20)>
    Public Property CultureCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CultureCode Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CultureCode
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the culture code can be cleared only by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.CultureCode
                If ChangePropertyValue(ItemModel.CultureCode, value, "CultureCode") Then
                    RaisePropertyChanged("CultureCode")
                End If
                PropertyModified("CultureCode", oldValue, True)
            End If
        End Set
    End Property

    ' CultureCode Property
    Public ReadOnly Property CultureCode_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("CultureCode", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CultureCode", "Culture Code")
            End If
            Return strLabel
        End Get
    End Property

    ' CultureCode_Visible Property
    Public ReadOnly Property CultureCode_Visible As Boolean
        Get
            ' Define CultureCode_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CultureCode")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' An empty or Nothing culture code is hidden in View mode only.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.CultureCode = "" Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' CultureCode_ToolTip Property
    Public ReadOnly Property CultureCode_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("CultureCode")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("CultureCode_ToolTip", "Enter Culture Code")
            End If
            Return strToolTip
        End Get
    End Property

    ' CurrentPayclaimPeriodEnds formatted for display
    Public ReadOnly Property CurrentPayclaimPeriodEnds_Formatted As String
        Get
            ' The result is "" when no user formatter applies and no date is set, so the binding
            ' never receives Nothing from here.
            Dim strValue As String = ""
            ' A user-defined formatter takes priority. The built-in format is used only when
            ' UserGetFormattedValue returns False.
            If UserGetFormattedValue("CurrentPayclaimPeriodEnds", strValue) = False Then
                If CurrentPayclaimPeriodEnds.HasValue Then
                    ' For 5 March 2024 with an English UI culture this gives "05-Mar-24". The
                    ' month abbreviation follows CurrentUICulture, not CurrentCulture, and the
                    ' year has only two digits.
                    strValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CurrentPayclaimPeriodEnds)
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The value is a nullable date. CurrentPayclaimPeriodEnds_IsChecked maps its null or non-null
    ''' state onto a checkbox.
    ''' </summary>
    <VSEditor("tblConfiguration", "CurrentPayclaimPeriodEnds")>
    Public Property CurrentPayclaimPeriodEnds As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' A fixed placeholder date for the designer. CDate parses this string using the
                ' current culture.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return the model's value, so a null date comes back as Nothing
                ' either way.
                If ItemModel.CurrentPayclaimPeriodEnds.HasValue Then
                    Return ItemModel.CurrentPayclaimPeriodEnds
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime? = ItemModel.CurrentPayclaimPeriodEnds
                If ChangePropertyValue(ItemModel.CurrentPayclaimPeriodEnds, value, "CurrentPayclaimPeriodEnds") Then
                    ' _Formatted and _Visible are both derived from this date, so they are raised
                    ' with it. Like the date itself, they are raised only on an actual change.
                    RaisePropertyChanged("CurrentPayclaimPeriodEnds")
                    RaisePropertyChanged("CurrentPayclaimPeriodEnds_Formatted")
                    RaisePropertyChanged("CurrentPayclaimPeriodEnds_Visible")
                End If
                PropertyModified("CurrentPayclaimPeriodEnds", oldValue, True)
            End If
        End Set
    End Property

    ' CurrentPayclaimPeriodEnds Property
    Public ReadOnly Property CurrentPayclaimPeriodEnds_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("CurrentPayclaimPeriodEnds", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("CurrentPayclaimPeriodEnds", "Current Payclaim Period Ends")
            End If
            Return strLabel
        End Get
    End Property

    ' <summary>
    ' Checkbox indicator property used as the bindable control source.
    ' </summary>
    ' <returns></returns>
    Public Property CurrentPayclaimPeriodEnds_IsChecked As Boolean
        Get
            ' indicates whether the nullable property contains any value.
            Return Me.CurrentPayclaimPeriodEnds.HasValue
        End Get
        Set(value As Boolean)
            ' Taken before the assignment below so that PropertyModified records whether a date
            ' existed before the checkbox changed.
            Dim oCurHasValue As Boolean = (Me.CurrentPayclaimPeriodEnds.HasValue)
            ' If checkbox gets checked, set current property value to current date.
            ' If unchecked, null the value in the nullable property.
            Dim dtValue As DateTime?
            ' Checking the box always writes today's date, even when a date is already set.
            ' Re-checking a box that is already checked therefore replaces the earlier date with
            ' today.
            If value = True Then
                ' DateTime.Now.Date is local time cut to midnight. At 14:30 on 5 March 2024 the
                ' stored value is 5 March 2024 00:00.
                dtValue = DateTime.Now.Date
            Else
                dtValue = Nothing
            End If
            ' Going through the property instead of ItemModel means the date's own notifications
            ' and its PropertyModified call run first, before the checkbox's.
            Me.CurrentPayclaimPeriodEnds = dtValue
            ' Notify the binding engine that related properties have changed.
            RaisePropertyChanged("CurrentPayclaimPeriodEnds_IsChecked")
            ' Raised here unconditionally, because the date setter raises _Visible only when
            ' ChangePropertyValue reports a real change.
            RaisePropertyChanged("CurrentPayclaimPeriodEnds_Visible")

            ' This is recorded under the checkbox's own name, with the previous HasValue state as
            ' the old value. It is separate from the record the date setter has already made.
            PropertyModified("CurrentPayclaimPeriodEnds_IsChecked", oCurHasValue, True)
        End Set
    End Property
    ' CurrentPayclaimPeriodEnds_Visible Property
    Public ReadOnly Property CurrentPayclaimPeriodEnds_Visible As Boolean
        Get
            ' Define CurrentPayclaimPeriodEnds_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CurrentPayclaimPeriodEnds")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' View mode hides the field while no date is set. Create, Edit and other
                        ' modes always show it, so the checkbox stays reachable.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.CurrentPayclaimPeriodEnds.HasValue = False Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' CurrentPayclaimPeriodEnds_ToolTip Property
    Public ReadOnly Property CurrentPayclaimPeriodEnds_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("CurrentPayclaimPeriodEnds")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("CurrentPayclaimPeriodEnds_ToolTip", "Enter Current Payclaim Period Ends")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=128 is declared on the attribute; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblConfiguration", "DataPublishEmail", MaxLength:=128)>
    Public Property DataPublishEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DataPublishEmail Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DataPublishEmail
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the email can be cleared only by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DataPublishEmail
                If ChangePropertyValue(ItemModel.DataPublishEmail, value, "DataPublishEmail") Then
                    RaisePropertyChanged("DataPublishEmail")
                End If
                PropertyModified("DataPublishEmail", oldValue, True)
            End If
        End Set
    End Property

    ' DataPublishEmail Property
    Public ReadOnly Property DataPublishEmail_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("DataPublishEmail", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DataPublishEmail", "Data Publish Email")
            End If
            Return strLabel
        End Get
    End Property

    ' DataPublishEmail_Visible Property
    Public ReadOnly Property DataPublishEmail_Visible As Boolean
        Get
            ' Define DataPublishEmail_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DataPublishEmail")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' An empty or Nothing email is hidden in View mode only.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.DataPublishEmail = "" Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' DataPublishEmail_ToolTip Property
    Public ReadOnly Property DataPublishEmail_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("DataPublishEmail")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DataPublishEmail_ToolTip", "Enter Data Publish Email")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=500 is declared on the attribute; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblConfiguration", "DataShareFolder", MaxLength:=500)>
    Public Property DataShareFolder As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DataShareFolder Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DataShareFolder
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the folder can be cleared only by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DataShareFolder
                If ChangePropertyValue(ItemModel.DataShareFolder, value, "DataShareFolder") Then
                    RaisePropertyChanged("DataShareFolder")
                End If
                PropertyModified("DataShareFolder", oldValue, True)
            End If
        End Set
    End Property

    ' DataShareFolder Property
    Public ReadOnly Property DataShareFolder_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("DataShareFolder", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DataShareFolder", "Data Share Folder")
            End If
            Return strLabel
        End Get
    End Property

    ' DataShareFolder_Visible Property
    Public ReadOnly Property DataShareFolder_Visible As Boolean
        Get
            ' Define DataShareFolder_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DataShareFolder")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' An empty or Nothing folder is hidden in View mode only.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.DataShareFolder = "" Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' DataShareFolder_ToolTip Property
    Public ReadOnly Property DataShareFolder_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("DataShareFolder")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DataShareFolder_ToolTip", "Enter Data Share Folder")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4000 is declared on the attribute; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblConfiguration", "DBSInfoText", MaxLength:=4000)>
    Public Property DBSInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DBSInfoText Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DBSInfoText
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the text can be cleared only by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DBSInfoText
                If ChangePropertyValue(ItemModel.DBSInfoText, value, "DBSInfoText") Then
                    RaisePropertyChanged("DBSInfoText")
                End If
                PropertyModified("DBSInfoText", oldValue, True)
            End If
        End Set
    End Property

    ' DBSInfoText Property
    Public ReadOnly Property DBSInfoText_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("DBSInfoText", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DBSInfoText", "DBSInfo Text")
            End If
            Return strLabel
        End Get
    End Property

    ' DBSInfoText_Visible Property
    Public ReadOnly Property DBSInfoText_Visible As Boolean
        Get
            ' Define DBSInfoText_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DBSInfoText")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' Empty or Nothing text is hidden in View mode only.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.DBSInfoText = "" Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' DBSInfoText_ToolTip Property
    Public ReadOnly Property DBSInfoText_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("DBSInfoText")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DBSInfoText_ToolTip", "Enter DBSInfo Text")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Stored as a Byte, so the range is 0 to 255. The setter stores any Byte without a further
    ''' check.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDDayOfMonth")>
    Public Property DDDayOfMonth As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DDDayOfMonth
            Else
                ' 0 is returned when no model is loaded.
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.DDDayOfMonth
                If ChangePropertyValue(ItemModel.DDDayOfMonth, value, "DDDayOfMonth") Then
                    RaisePropertyChanged("DDDayOfMonth")
                End If
                PropertyModified("DDDayOfMonth", oldValue, True)
            End If
        End Set
    End Property

    ' DDDayOfMonth Property
    Public ReadOnly Property DDDayOfMonth_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("DDDayOfMonth", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DDDayOfMonth", "DDDay Of Month")
            End If
            Return strLabel
        End Get
    End Property

    ' DDDayOfMonth_Visible Property
    Public ReadOnly Property DDDayOfMonth_Visible As Boolean
        Get
            ' Define DDDayOfMonth_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DDDayOfMonth")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.RecordCardModeEnum.Create, TortenixCoreEnums.RecordCardModeEnum.Edit
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                        ' In View mode the value is not checked, so the field is shown even when
                        ' it holds 0.
                        Case Else
                            ' By default, property is visible
                            ' only if it has a defined value.
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' DDDayOfMonth_ToolTip Property
    Public ReadOnly Property DDDayOfMonth_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("DDDayOfMonth")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DDDayOfMonth_ToolTip", "Enter DDDay Of Month")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Also a Byte, range 0 to 255, stored without a further check.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDFirstMonth")>
    Public Property DDFirstMonth As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DDFirstMonth
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.DDFirstMonth
                If ChangePropertyValue(ItemModel.DDFirstMonth, value, "DDFirstMonth") Then
                    RaisePropertyChanged("DDFirstMonth")
                End If
                PropertyModified("DDFirstMonth", oldValue, True)
            End If
        End Set
    End Property

    ' DDFirstMonth Property
    Public ReadOnly Property DDFirstMonth_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("DDFirstMonth", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DDFirstMonth", "DDFirst Month")
            End If
            Return strLabel
        End Get
    End Property

    ' DDFirstMonth_Visible Property
    Public ReadOnly Property DDFirstMonth_Visible As Boolean
        Get
            ' Define DDFirstMonth_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DDFirstMonth")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.RecordCardModeEnum.Create, TortenixCoreEnums.RecordCardModeEnum.Edit
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                        ' In View mode the value is not checked, so the field is shown even when
                        ' it holds 0.
                        Case Else
                            ' By default, property is visible
                            ' only if it has a defined value.
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' DDFirstMonth_ToolTip Property
    Public ReadOnly Property DDFirstMonth_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("DDFirstMonth")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DDFirstMonth_ToolTip", "Enter DDFirst Month")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=200 is declared on the attribute; the setter does not enforce it.
    ''' </summary>
    <VSEditor("tblConfiguration", "DDMandateFormLink", MaxLength:=200)>
    Public Property DDMandateFormLink As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDMandateFormLink Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DDMandateFormLink
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored, so the link can be cleared only by assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.DDMandateFormLink
                If ChangePropertyValue(ItemModel.DDMandateFormLink, value, "DDMandateFormLink") Then
                    RaisePropertyChanged("DDMandateFormLink")
                End If
                PropertyModified("DDMandateFormLink", oldValue, True)
            End If
        End Set
    End Property

    ' DDMandateFormLink Property
    Public ReadOnly Property DDMandateFormLink_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("DDMandateFormLink", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DDMandateFormLink", "DDMandate Form Link")
            End If
            Return strLabel
        End Get
    End Property

    ' DDMandateFormLink_Visible Property
    Public ReadOnly Property DDMandateFormLink_Visible As Boolean
        Get
            ' Define DDMandateFormLink_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DDMandateFormLink")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' An empty or Nothing link is hidden in View mode only.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.DDMandateFormLink = "" Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ' DDMandateFormLink_ToolTip Property
    Public ReadOnly Property DDMandateFormLink_ToolTip As String
        Get
            ' Defines the tooltip for the property
            Dim strToolTip As String = UserDefinedToolTip("DDMandateFormLink")
            If strToolTip = "" Then
                strToolTip = XperiosLanguage.GetLanguageString("DDMandateFormLink_ToolTip", "Enter DDMandate Form Link")
            End If
            Return strToolTip
        End Get
    End Property

    ''' <summary>
    ''' Stored as an Integer; the setter accepts any Integer value without a range check.
    ''' </summary>
    <VSEditor("tblConfiguration", "DebtorOrganisationReminderPeriod")>
    Public Property DebtorOrganisationReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.DebtorOrganisationReminderPeriod
            Else
                ' 0 is returned when no model is loaded. In View mode this hides the field, the
                ' same as a stored 0.
                Return 0
            End If
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.DebtorOrganisationReminderPeriod
                If ChangePropertyValue(ItemModel.DebtorOrganisationReminderPeriod, value, "DebtorOrganisationReminderPeriod") Then
                    RaisePropertyChanged("DebtorOrganisationReminderPeriod")
                End If
                PropertyModified("DebtorOrganisationReminderPeriod", oldValue, True)
            End If
        End Set
    End Property

    ' DebtorOrganisationReminderPeriod Property
    Public ReadOnly Property DebtorOrganisationReminderPeriod_Label As String
        Get
            ' Get the locale defined label, else use language
            Dim strLabel As String = ""
            If UserGetLabelDsc("DebtorOrganisationReminderPeriod", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DebtorOrganisationReminderPeriod", "Debtor Organisation Reminder Period")
            End If
            Return strLabel
        End Get
    End Property

    ' DebtorOrganisationReminderPeriod_Visible Property
    Public ReadOnly Property DebtorOrganisationReminderPeriod_Visible As Boolean
        Get
            ' Define DebtorOrganisationReminderPeriod_Visible property value here.
            Dim bCheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DebtorOrganisationReminderPeriod")
            Select Case bCheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specified property as not visible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specified property as visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' User code did not specify a visibility.
                    ' Determine based on view mode.
                    Select Case ViewMode
                        ' In View mode only exactly 0 hides the field. Negative values such as -1
                        ' and all positive values stay visible.
                        Case TortenixCoreEnums.RecordCardModeEnum.View
                            ' By default, property is visible
                            ' only if it has a defined value.
                            If Me.DebtorOrganisationReminderPeriod = 0 Then
                                Return False
                            End If
                        Case Else
                            ' By default, property always visible
                            ' while a record is being created and edited.
                            Return True
                    End Select
                    ' Is visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
