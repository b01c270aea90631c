Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports TortenixCoreEnums = Tortenix.Xperios.Core.Enums

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "AuditionApplicant Table"

#Region "AuditionApplicant Core"

#Region "AuditionApplicant Table Bursary Tab (by Field)"

#Region "LeaveRequestDate (DateTime)"

#Region "InviteAuditionApplicant_LeaveRequestDate - Property Formatted"

    ''' <summary>
    ''' Get the formatted version of LKAuditionApplicantViewModel.LeaveRequestDate, this provides access the formatted value either as defined by user preference, or standard "Table Format" as defined in the Database Table.
    ''' XAMARIN Applications should ideally directly assign the "Formatted Value" to the lable and therefore insulate from any formatting changes.
    ''' </summary>
    ''' <remarks>
    ''' We should only need to check for user preference or <b>NO</b> "Bound" control properties, as XAMARIN should be calling the "Formatted" property, and the "BoundTextField" property will remain unchanged.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Formatted() As String
        Get
            'First - Check for User Preference 
            'Second - Format using system defaults if available.  
            Dim ReturnData As String = ""
            ' A True result means a user preference has produced the text. ReturnData is then
            ' returned as it stands after the call, and the built-in date format below is skipped
            ' entirely.
            If Not UserGetFormattedValue("InviteAuditionApplicant_LeaveRequestDate", ReturnData) Then
                ' With no date the result stays "", never Nothing, so a bound label shows blank
                ' rather than failing.
                If InviteAuditionApplicant_LeaveRequestDate.HasValue Then
                    ' Formats with the UI culture, not CurrentCulture, so the month abbreviation
                    ' follows the display language. For example, 5 March 2024 gives "05-Mar-24"
                    ' under en-GB and "05-mars-24" under fr-FR. The two-digit year prints 1924 and
                    ' 2024 alike.
                    ReturnData = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionApplicant_LeaveRequestDate)
                Else    'Value Already "" so leave it alone.
                End If
            End If
            ' Returns either the preference text or the built-in format, never both combined.
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveRequestDate_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.LeaveRequestDate, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            ' The override key is the full property name, the same string the Visible property
            ' passes. The translation below uses the bare column name instead. Renaming either
            ' string without the other detaches existing preferences or translations.
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveRequestDate", ReturnData) Then
                ' Reached only when no user override exists. The key is the column name without
                ' the InviteAuditionApplicant_ prefix.
                ReturnData = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveRequestDateVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.LeaveRequestDate, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestDate_Visible() As Boolean
        Get
            ' A user preference of Hide or Show wins outright. It applies whatever the view mode
            ' and whether or not a date is held.
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The view mode only matters when no preference is set. In View mode a missing
                    ' date hides the field, while every other mode shows it even when it has no
                    ' date.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' True only when the nullable date holds no value. Any date, however
                            ' old, makes the field visible in View mode.
                            If Me.InviteAuditionApplicant_LeaveRequestDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any setting outside Hide, Show and Notspecified hides the field rather than
                ' showing it. Adding a new setting to the enum therefore hides every field until
                ' it is handled here.
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "LeaveRequestInfo (String)"

#Region "InviteAuditionApplicant_LeaveRequestInfo - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.LeaveRequestInfo" as the Native Data
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo() As String
        Get
            ' Design mode returns a fixed placeholder and never reads the applicant record, so the
            ' designer works without loaded data.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                ' The null-conditional access yields Nothing instead of throwing when no applicant
                ' record is loaded. The Visible property then treats the field as empty.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveRequestInfo_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.LeaveRequestInfo, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            ' Same key as the Visible property. The label override and the visibility preference
            ' are both looked up by this property name.
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveRequestInfo", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveRequestInfoVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.LeaveRequestInfo, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_LeaveRequestInfo_Visible() As Boolean
        Get
            ' Hide or Show from user preferences takes priority over the View mode empty-text rule
            ' below.
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no preference, only View mode hides empty text. Other modes show the
                    ' field so its label stays in the layout even when empty.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In Visual Basic a string that is Nothing compares equal to "", so
                            ' this test hides the field in View mode both when the text is empty
                            ' and when no applicant record is loaded and the property returns
                            ' Nothing.
                            If Me.InviteAuditionApplicant_LeaveRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "LeaveReason (Guid)"

#Region "InviteAuditionApplicant_LeaveReason - Property GUID"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.LeaveReason" as the Native Data
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReason() As Guid?
        Get
            ' Design mode returns a fixed placeholder Guid without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The result is a nullable Guid and is Nothing when no applicant record is loaded,
                ' which the Visible property reads as no reason.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveReason
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveReason_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.LeaveReason, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReason_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveReason", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveReasonVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.LeaveReason, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReason_Visible() As Boolean
        Get
            ' A user preference decides first; the missing-value test applies only when none is
            ' set.
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only a missing value hides the reason in View mode. The Guid is not
                            ' resolved to any text here.
                            If Me.InviteAuditionApplicant_LeaveReason Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "LeaveReasonInfo (String)"

#Region "InviteAuditionApplicant_LeaveReasonInfo - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.LeaveReasonInfo" as the Native Data
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo() As String
        Get
            ' Design mode returns placeholder text and never reads the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                ' Nothing when no applicant record is loaded; the Visible property treats that the
                ' same as empty text.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveReasonInfo_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.LeaveReasonInfo, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_LeaveReasonInfo", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LeaveReasonInfoVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.LeaveReasonInfo, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The "" comparison also matches Nothing, so an unloaded record hides
                            ' this field in View mode too.
                            If Me.InviteAuditionApplicant_LeaveReasonInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "FinishDate (DateTime)"

#Region "InviteAuditionApplicant_FinishDate - Property Date"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.FinishDate"
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "FinishDate")>
    Public ReadOnly Property InviteAuditionApplicant_FinishDate() As DateTime?
        Get
            ' Design mode never reads the applicant record. The Formatted property turns this
            ' sample into "01-Jan-00" under an English UI culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no applicant record is loaded. The Formatted property then returns
                ' "" and the Visible property hides the field in View mode.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.FinishDate
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_FinishDate - Property Formatted"

    ''' <summary>
    ''' Get the formatted version of LKAuditionApplicantViewModel.FinishDate, this provides access the formatted value either as defined by user preference, or standard "Table Format" as defined in the Database Table.
    ''' XAMARIN Applications should ideally directly assign the "Formatted Value" to the lable and therefore insulate from any formatting changes.
    ''' </summary>
    ''' <remarks>
    ''' We should only need to check for user preference or <b>NO</b> "Bound" control properties, as XAMARIN should be calling the "Formatted" property, and the "BoundTextField" property will remain unchanged.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_FinishDate_Formatted() As String
        Get
            'First - Check for User Preference 
            'Second - Format using system defaults if available.  
            Dim ReturnData As String = ""
            ' A user preference supplies the whole text. Otherwise the date is formatted below, or
            ' left as "" when absent.
            If Not UserGetFormattedValue("InviteAuditionApplicant_FinishDate", ReturnData) Then
                If InviteAuditionApplicant_FinishDate.HasValue Then
                    ' UI culture with "dd-MMM-yy"; for example, 30 June 2025 gives "30-Jun-25"
                    ' under en-GB.
                    ReturnData = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionApplicant_FinishDate)
                Else    'Value Already "" so leave it alone.
                End If
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_FinishDate_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.FinishDate, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_FinishDate_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            ' Override key matches the Formatted and Visible keys for this field; translation key
            ' is the bare column name.
            If Not UserGetLabelDsc("InviteAuditionApplicant_FinishDate", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_FinishDateVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.FinishDate, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_FinishDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode only when no date is held, including when no
                            ' applicant record is loaded.
                            If Me.InviteAuditionApplicant_FinishDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "ChangeRequestDate (DateTime)"

#Region "InviteAuditionApplicant_ChangeRequestDate - Property Date"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.ChangeRequestDate"
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate() As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode sample date, shown by the Formatted property as "01-Jan-00" under an
                ' English UI culture.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no applicant record is loaded, which both the Formatted and Visible
                ' properties treat as no date.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ChangeRequestDate
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ChangeRequestDate - Property Formatted"

    ''' <summary>
    ''' Get the formatted version of LKAuditionApplicantViewModel.ChangeRequestDate, this provides access the formatted value either as defined by user preference, or standard "Table Format" as defined in the Database Table.
    ''' XAMARIN Applications should ideally directly assign the "Formatted Value" to the lable and therefore insulate from any formatting changes.
    ''' </summary>
    ''' <remarks>
    ''' We should only need to check for user preference or <b>NO</b> "Bound" control properties, as XAMARIN should be calling the "Formatted" property, and the "BoundTextField" property will remain unchanged.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate_Formatted() As String
        Get
            'First - Check for User Preference 
            'Second - Format using system defaults if available.  
            Dim ReturnData As String = ""
            ' A user preference replaces the built-in date format entirely.
            If Not UserGetFormattedValue("InviteAuditionApplicant_ChangeRequestDate", ReturnData) Then
                If InviteAuditionApplicant_ChangeRequestDate.HasValue Then
                    ' Month text follows the UI culture; for example, 1 December 2023 gives
                    ' "01-Dec-23" under en-GB.
                    ReturnData = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionApplicant_ChangeRequestDate)
                Else    'Value Already "" so leave it alone.
                End If
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ChangeRequestDate_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.ChangeRequestDate, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_ChangeRequestDate", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ChangeRequestDateVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.ChangeRequestDate, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_ChangeRequestDate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A missing change request date hides the field in View mode; any held
                            ' date shows it.
                            If Me.InviteAuditionApplicant_ChangeRequestDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "ChangeRequestInfo (String)"

#Region "InviteAuditionApplicant_ChangeRequestInfo - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.ChangeRequestInfo" as the Native Data
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property InviteAuditionApplicant_ChangeRequestInfo() As String
        Get
            ' Design mode returns placeholder text without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                ' Nothing when no applicant record is loaded, matched by the "" test in the
                ' Visible property.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ChangeRequestInfo
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ChangeRequestInfo_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.ChangeRequestInfo, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ChangeRequestInfo_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_ChangeRequestInfo", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ChangeRequestInfoVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.ChangeRequestInfo, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_ChangeRequestInfo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" hide the change request text in View mode,
                            ' because Visual Basic string equality treats them alike.
                            If Me.InviteAuditionApplicant_ChangeRequestInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "Reason (String)"

#Region "InviteAuditionApplicant_Reason - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.Reason" as the Native Data
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
    Public ReadOnly Property InviteAuditionApplicant_Reason() As String
        Get
            ' Design mode returns placeholder text without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(Reason Value)"
            Else
                ' Nothing when no applicant record is loaded.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Reason
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_Reason_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.Reason, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Reason_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_Reason", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ReasonVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.Reason, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_Reason_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" hide the reason in View mode. Text consisting
                            ' only of spaces is not "" and stays visible.
                            If Me.InviteAuditionApplicant_Reason = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "Experience (String)"

#Region "InviteAuditionApplicant_Experience - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.Experience" as the Native Data
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
    Public ReadOnly Property InviteAuditionApplicant_Experience() As String
        Get
            ' Design mode returns placeholder text without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(Experience Value)"
            Else
                ' Nothing when no applicant record is loaded.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.Experience
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_Experience_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.Experience, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Experience_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_Experience", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ExperienceVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.Experience, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_Experience_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" hide the experience text in View mode.
                            ' Whitespace-only text still shows.
                            If Me.InviteAuditionApplicant_Experience = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "VATCode (Enum As Integer)"

#Region "InviteAuditionApplicant_VATCode - Property Enum"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.VATCode" as the Native Data
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property InviteAuditionApplicant_VATCode() As Guid
        Get
            ' Design mode returns a fixed placeholder Guid without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.VATCode
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_VATCode_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.VATCode, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_VATCode_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            ' Both the translation key and its accompanying text are "VATCode", with no space,
            ' unlike most captions in this file.
            If Not UserGetLabelDsc("InviteAuditionApplicant_VATCode", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.VATCode, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_VATCode_Visible() As Boolean
        Get

            ' A user preference can still hide the VAT code; otherwise it is always shown.
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' With only Case Else the mode is never consulted. With no preference the
                        ' VAT code shows in View mode as well as every other mode, unlike the text
                        ' and date fields that hide when empty.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region


#Region "AuditionDsc (String)"

#Region "InviteAuditionApplicant_AuditionDsc - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.AuditionDsc" as the Native Data
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property InviteAuditionApplicant_AuditionDsc() As String
        Get
            ' Design mode returns placeholder text without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(AuditionDsc Value)"
            Else
                ' Read through the applicant record although the editor attribute names
                ' tblAudition as its table.
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.AuditionDsc
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_AuditionDsc_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.AuditionDsc, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_AuditionDsc_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_AuditionDsc", ReturnData) Then
                ' The caption text is "Audition", dropping the Dsc suffix that the translation key
                ' keeps.
                ReturnData = XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_AuditionDscVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.AuditionDsc, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_AuditionDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" hide the audition description in View mode.
                            If Me.InviteAuditionApplicant_AuditionDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "ServiceType (Enum As Integer)"

#Region "InviteAuditionApplicant_ServiceType - Property Enum"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.ServiceType" as the Native Data
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property InviteAuditionApplicant_ServiceType() As Guid
        Get
            ' Design mode returns a fixed placeholder Guid without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ServiceType
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ServiceType_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.ServiceType, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ServiceType_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_ServiceType", ReturnData) Then
                ' The caption text is "Service Type", the same as the ServiceTypeDsc label's text.
                ReturnData = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.ServiceType, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_ServiceType_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else, so with no preference the service type shows in every mode
                    ' including View.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region


#Region "ServiceTypeDsc (String)"

#Region "InviteAuditionApplicant_ServiceTypeDsc - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.ServiceTypeDsc" as the Native Data
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeDsc() As String
        Get
            ' Design mode returns placeholder text without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ServiceTypeDsc
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ServiceTypeDsc_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.ServiceTypeDsc, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeDsc_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_ServiceTypeDsc", ReturnData) Then
                ' The default caption is the same "Service Type" text used by the ServiceType
                ' label. Both fields carry identical captions unless a translation or user
                ' override separates them.
                ReturnData = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ServiceTypeDscVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.ServiceTypeDsc, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" hide the service type description in View mode.
                            If Me.InviteAuditionApplicant_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "ServiceTypeCategory (Enum As Integer)"

#Region "InviteAuditionApplicant_ServiceTypeCategory - Property Enum"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.ServiceTypeCategory" as the Native Data
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeCategory() As Byte
        Get
            ' Design mode returns the Byte 1 without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.ServiceTypeCategory
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_ServiceTypeCategory_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.ServiceTypeCategory, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeCategory_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_ServiceTypeCategory", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.ServiceTypeCategory, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_ServiceTypeCategory_Visible() As Boolean
        Get

            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else, so with no preference the category shows in every mode, and
                    ' View mode never hides a zero.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region


#Region "AcademicYear (Guid)"

#Region "InviteAuditionApplicant_AcademicYear - Property GUID"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.AcademicYear" as the Native Data
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")>
    Public ReadOnly Property InviteAuditionApplicant_AcademicYear() As Guid
        Get
            ' Design mode returns a fixed placeholder Guid without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.AcademicYear
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_AcademicYear_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.AcademicYear, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_AcademicYear_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_AcademicYear", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_AcademicYearVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.AcademicYear, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_AcademicYear_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else; the academic year has no empty state tested here, so with no
                    ' preference it always shows.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "FirstName (String)"

#Region "InviteAuditionApplicant_FirstName - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.FirstName" as the Native Data
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property InviteAuditionApplicant_FirstName() As String
        Get
            ' Design mode returns placeholder text without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.FirstName
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_FirstName_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.FirstName, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_FirstName_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_FirstName", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_FirstNameVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.FirstName, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_FirstName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" hide the first name in View mode.
                            If Me.InviteAuditionApplicant_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "LastName (String)"

#Region "InviteAuditionApplicant_LastName - Property String"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.LastName" as the Native Data
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property InviteAuditionApplicant_LastName() As String
        Get
            ' Design mode returns placeholder text without reading the applicant record.
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.LastName
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LastName_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.LastName, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_LastName_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_LastName", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_LastNameVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.LastName, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_LastName_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both Nothing and "" hide the last name in View mode, independently
                            ' of the first name.
                            If Me.InviteAuditionApplicant_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region


#Region "BlockAllCommunication (Boolean)"

#Region "InviteAuditionApplicant_BlockAllCommunication - Property Boolean"

    ''' <summary>
    ''' Gets the value of LKAuditionApplicantViewModel.BlockAllCommunication" as the Native Data
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property InviteAuditionApplicant_BlockAllCommunication() As Boolean
        Get
            ' Design mode shows the flag as not set.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.BlockAllCommunication
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_BlockAllCommunication_Label "

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.BlockAllCommunication, this specifies the UI Field Name for the standard "Table Format" or a User Override as defined in User Preferences.  
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_BlockAllCommunication_Label() As String
        Get
            'First - Check for label Override - MultiLingual
            'Second - Return System Default.  Note we should only need to check for user preference or no "Bound" control properties.
            Dim ReturnData As String = ""
            If Not UserGetLabelDsc("InviteAuditionApplicant_BlockAllCommunication", ReturnData) Then
                ReturnData = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_BlockAllCommunicationVisible  "

    ''' <summary>
    ''' CheckVisibility for the LKAuditionApplicantViewModel.BlockAllCommunication, this select the property for the standard "Table Format" constraints or a User Override as defined in User Preferences.  
    ''' Access to make values visible or invisible
    ''' </summary>
    ''' <remarks>
    ''' Earlier Code may have a CodeVisible property.  Check for User preference only as code processing in Xamarin, whilst theortically possible, should NOT be used for <b>"RUN"</b> Processing modes.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_BlockAllCommunication_Visible() As Boolean
        Get
            ' A user preference is the only way to hide this flag; no mode rule applies.
            Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The flag is a Boolean, so there is no empty state to test. With no
                    ' preference it shows in every mode, and a False flag is still displayed in
                    ' View mode.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False    'Invalid Mode.
            End Select
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "AuditionApplicant TransValue - Table based"

#Region "InviteAuditionApplicant_TransValue - Property Value"

    ''' <summary>
    ''' Monetary value of the transaction.   (Suitable for unbound local GUI Elements).
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property InviteAuditionApplicant_TransValue() As Decimal
        Get
            ' Design mode never reads the applicant record. The Formatted property shows this
            ' sample as "£1.00" under en-GB or "$1.00" under en-US.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.InviteAuditionApplicant_AuditionApplicantLK?.TransValue
            End If
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_TransValue - Property Formatted"

    ''' <summary>
    ''' Get the formatted version of LKAuditionApplicantViewModel.TransValue, this provides access the formatted value either as defined by user preference, or standard "Table Format" as defined in the Database Table.
    ''' XAMARIN Applications should ideally directly assign the "Formatted Value" to the lable and therefore insulate from any formatting changes.
    ''' </summary>
    ''' <remarks>
    ''' We should only need to check for user preference or <b>NO</b> "Bound" control properties, as XAMARIN should be calling the "Formatted" property, and the "BoundTextField" property will remain unchanged.
    ''' </remarks>
    Public ReadOnly Property InviteAuditionApplicant_TransValue_Formatted() As String
        Get
            ' Starts as "" so a preference lookup that supplies nothing still yields a string.
            Dim ReturnData As String = ""
            ' A user preference replaces the currency format entirely. No culture or rounding is
            ' applied to the preference text in this code.
            If Not UserGetFormattedValue("InviteAuditionApplicant_TransValue", ReturnData) Then
                ' Uses CurrentCulture, not the UI culture that the date fields use, so currency
                ' and display language can differ. For example, 1234.5 shows as "£1,234.50" under
                ' en-GB and "$1,234.50" under en-US. There is no empty case: zero prints as
                ' "£0.00" under en-GB, never as blank.
                ReturnData = String.Format("{0:c}", Me.InviteAuditionApplicant_TransValue)
            End If
            Return ReturnData
        End Get
    End Property

#End Region

#Region "InviteAuditionApplicant_TransValue - Property Label"

    ''' <summary>
    ''' Get the Label for the LKAuditionApplicantViewModel.TransValue, this specifies the UI field for the standard "Table Format" label.
    ''' XAMARIN and ASPNET Applications should ideally directly assign the "Label" to the label and therefore insulate from any naming or multi-lingual Translation changes.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_TransValue_Label() As String
        Get
            Dim ReturnData As String = ""
            ' Uses the same key string as the Formatted property. Keep both equal when renaming so
            ' caption and value preferences stay on the same field.
            If Not UserGetLabelDsc("InviteAuditionApplicant_TransValue", ReturnData) Then
                ' The translation key is the bare column name, and "Trans Value" is the text
                ' passed alongside it.
                ReturnData = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            ' Returns the preference caption or the translated default, never Nothing.
            Return ReturnData
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

End Class
