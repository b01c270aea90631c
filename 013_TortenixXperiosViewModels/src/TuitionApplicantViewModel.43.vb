Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_ActivityRateDsc"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_ActivityRateDsc_Visible As Boolean
        Get

            ' The per-field override is consulted before any view-mode rule. Hide and Show are
            ' final, and only Notspecified falls through to the default rules.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityRateDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In Details mode an empty value hides the label. In every other mode the
                    ' label stays visible.
                    If ViewMode = FormViewModes.Details Then
                        ' In Details mode a blank description hides the label, and any other text
                        ' shows it.
                        If ProgressedFrom_ActivityRateDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                ' Any override result other than the three handled above hides the label.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Duration of the Single Session or the group of identical Recurring Sessions, recorded in minutes but may be displayed in hh:mm format.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property ProgressedFrom_PupilDuration As Integer?
        Get
            ' Design mode is checked before the linked record is read, so the designer gets a
            ' sample even though no record is loaded. The sample 1 is non-zero, so the
            ' Details-mode test at 98 shows the control at design time.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.PupilDuration

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_PupilDuration"/>.
    ''' As we don't have a specific label we use a default label of "Pupil Duration translated as Languagestring for "PupilDuration" 
    ''' </summary>
    ''' <returns>"Pupil Duration translated for Languagestring "PupilDuration""</returns>
    ''' <seealso cref="ProgressedFrom_PupilDuration"/>
    Public ReadOnly Property ProgressedFrom_PupilDuration_Label As String
        Get
            ' The result starts as "", so if the override returns True without writing a label,
            ' the label is empty rather than Nothing.
            Dim result = ""
            ' The label override is asked first, and when it returns True its result is used as
            ' is, even if empty. Otherwise the label comes from the language table under the key
            ' "PupilDuration", with "Pupil Duration" passed as the default text.
            If UserGetLabelDsc("ProgressedFrom_PupilDuration", result) = False Then
                Return XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_PupilDuration"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_PupilDuration_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_PupilDuration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' ProgressedFrom_PupilDuration is an Integer?, so when it is null this
                        ' comparison gives Nothing rather than False, and If treats Nothing as not
                        ' true. A missing duration therefore falls to the Else branch and shows
                        ' the control in Details mode. Only a stored 0 hides it.
                        If ProgressedFrom_PupilDuration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Details mode the control is shown whether or not it holds a
                        ' value.
                        Return True
                    End If
                ' An unrecognised override result hides the control, so a new enum member defaults
                ' to hidden until handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Face To Face Duration, inc setup. Expressed in decimal hours. The number of contact hours that the session actually yields, considering pupil numbers
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ProgressedFrom_ContactTimeEquiv As Single?
        Get
            ' The sample 1.0 is non-zero, so the visibility test at 181 shows the control, and the
            ' formatter at 140 renders it as "1".
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.ContactTimeEquiv

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Formatted version of the Value held by <see cref="ProgressedFrom_ContactTimeEquiv"/>.
    ''' </summary>
    ''' <returns>Value of <see cref="ProgressedFrom_ContactTimeEquiv"/> as a formatted string</returns>
    ''' <seealso cref="ProgressedFrom_ContactTimeEquiv"/>
    Public ReadOnly Property ProgressedFrom_ContactTimeEquiv_Formatted As String
        Get
            Dim result = ""
            ' The formatter override takes priority. The plain interpolation below is used only
            ' when it returns False.
            If UserGetFormattedValue("ProgressedFrom_ContactTimeEquiv", result) = False Then
                ' String interpolation formats the Single? with the thread's current culture,
                ' which can differ from the UI culture used for the date at 1117. For example, 1.5
                ' shows as "1.5" or "1,5" depending on culture. A null value yields an empty
                ' string.
                Return $"{ProgressedFrom_ContactTimeEquiv}"
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_ContactTimeEquiv"/>.
    ''' As we don't have a specific label we use a default label of "Contact Time Equiv translated as Languagestring for "ContactTimeEquiv" 
    ''' </summary>
    ''' <returns>"Contact Time Equiv translated for Languagestring "ContactTimeEquiv""</returns>
    ''' <seealso cref="ProgressedFrom_ContactTimeEquiv"/>
    Public ReadOnly Property ProgressedFrom_ContactTimeEquiv_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_ContactTimeEquiv", result) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_ContactTimeEquiv"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_ContactTimeEquiv_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeEquiv")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' The same null rule applies to this Single? value. Null shows the
                        ' control, while 0.0 hides it in Details mode, and so does -0.0, which
                        ' compares equal to 0. Any non-zero fraction, such as 0.01, keeps it
                        ' visible.
                        If ProgressedFrom_ContactTimeEquiv = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pick list of Full Contact (F), Part Contact (P), Full Support (FS) or Part Support (PS) . Flag to identify which of the total band durations must achieve the band time equivilents when recording. To save time and avoid errors
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ProgressedFrom_BandTimeEquivType As Boolean?
        Get
            ' The sample False is non-null, although this field's visibility rule ignores the
            ' value.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.BandTimeEquivType

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_BandTimeEquivType"/>.
    ''' As we don't have a specific label we use a default label of "Band Time Equiv Type translated as Languagestring for "BandTimeEquivType" 
    ''' </summary>
    ''' <returns>"Band Time Equiv Type translated for Languagestring "BandTimeEquivType""</returns>
    ''' <seealso cref="ProgressedFrom_BandTimeEquivType"/>
    Public ReadOnly Property ProgressedFrom_BandTimeEquivType_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_BandTimeEquivType", result) = False Then
                Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_BandTimeEquivType"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_BandTimeEquivType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_BandTimeEquivType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' This flag is shown in every view mode, Details included, even when it is
                    ' null. The value is never tested, so only an override can hide it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Number of Band 1 (Main) Pupils. The lesser of Booked Pupils or Band 1 Max
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Pupils As Integer?
        Get
            ' The non-zero sample keeps the control visible in the designer under the test at 310.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.ContactTimeBand1Pupils

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_ContactTimeBand1Pupils"/>.
    ''' As we don't have a specific label we use a default label of "Contact Time Band 1 Pupils translated as Languagestring for "ContactTimeBand1Pupils" 
    ''' </summary>
    ''' <returns>"Contact Time Band 1 Pupils translated for Languagestring "ContactTimeBand1Pupils""</returns>
    ''' <seealso cref="ProgressedFrom_ContactTimeBand1Pupils"/>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Pupils_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_ContactTimeBand1Pupils", result) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_ContactTimeBand1Pupils"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Pupils_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeBand1Pupils")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' A null pupil count shows the control because the comparison yields
                        ' Nothing, which If does not treat as true. Only an explicit count of 0
                        ' hides it in Details mode.
                        If ProgressedFrom_ContactTimeBand1Pupils = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Face to Face Duration (Minutes. No Setup) of the Main (Face to Face Class/Exam) sessions.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Duration As Single?
        Get
            ' The sample 1.0 passes the zero test at 393, so the control shows at design time.
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.ContactTimeBand1Duration

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Formatted version of the Value held by <see cref="ProgressedFrom_ContactTimeBand1Duration"/>.
    ''' </summary>
    ''' <returns>Value of <see cref="ProgressedFrom_ContactTimeBand1Duration"/> as a formatted string</returns>
    ''' <seealso cref="ProgressedFrom_ContactTimeBand1Duration"/>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Duration_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("ProgressedFrom_ContactTimeBand1Duration", result) = False Then
                ' This follows the rule at 140: the current culture sets the decimal separator,
                ' and a null duration formats as an empty string.
                Return $"{ProgressedFrom_ContactTimeBand1Duration}"
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_ContactTimeBand1Duration"/>.
    ''' As we don't have a specific label we use a default label of "Contact Time Band 1 Duration translated as Languagestring for "ContactTimeBand1Duration" 
    ''' </summary>
    ''' <returns>"Contact Time Band 1 Duration translated for Languagestring "ContactTimeBand1Duration""</returns>
    ''' <seealso cref="ProgressedFrom_ContactTimeBand1Duration"/>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Duration_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_ContactTimeBand1Duration", result) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_ContactTimeBand1Duration"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand1Duration_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeBand1Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' The comparison is on a Single?, so a null duration leaves the control
                        ' visible. A duration of exactly 0 hides it in Details mode.
                        If ProgressedFrom_ContactTimeBand1Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Face to Face Duration (Minutes. No Setup) of the Additional (Supplementry Face to Face Class/Exam, Home Support) sessions, or zero.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand2Duration As Single?
        Get
            ' The sample 1.0 passes the zero test at 476, so the control shows at design time.
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.ContactTimeBand2Duration

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Formatted version of the Value held by <see cref="ProgressedFrom_ContactTimeBand2Duration"/>.
    ''' </summary>
    ''' <returns>Value of <see cref="ProgressedFrom_ContactTimeBand2Duration"/> as a formatted string</returns>
    ''' <seealso cref="ProgressedFrom_ContactTimeBand2Duration"/>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand2Duration_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("ProgressedFrom_ContactTimeBand2Duration", result) = False Then
                ' This follows the rule at 140, so a null Band 2 duration gives "" while a zero
                ' gives "0".
                Return $"{ProgressedFrom_ContactTimeBand2Duration}"
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_ContactTimeBand2Duration"/>.
    ''' As we don't have a specific label we use a default label of "Contact Time Band 2 Duration translated as Languagestring for "ContactTimeBand2Duration" 
    ''' </summary>
    ''' <returns>"Contact Time Band 2 Duration translated for Languagestring "ContactTimeBand2Duration""</returns>
    ''' <seealso cref="ProgressedFrom_ContactTimeBand2Duration"/>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand2Duration_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_ContactTimeBand2Duration", result) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_ContactTimeBand2Duration"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_ContactTimeBand2Duration_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ContactTimeBand2Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' Band 2 may legitimately be zero. A 0 hides the control in Details mode,
                        ' but a null (no linked record) shows it, because Nothing is not true.
                        If ProgressedFrom_ContactTimeBand2Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description of the activity, usually descriptive of its audience, level or group.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblActivity", "ActivityDsc", maxlength:=100)>
    Public ReadOnly Property ProgressedFrom_ActivityDsc As String
        Get
            ' The sample text is non-empty, so the test at 542 shows the label in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.ActivityDsc
        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_ActivityDsc"/>.
    ''' As we don't have a specific label we use a default label of "Activity translated as Languagestring for "ActivityDsc" 
    ''' </summary>
    ''' <returns>"Activity translated for Languagestring "ActivityDsc""</returns>
    ''' <seealso cref="ProgressedFrom_ActivityDsc"/>
    Public ReadOnly Property ProgressedFrom_ActivityDsc_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_ActivityDsc", result) = False Then
                ' The language key is ActivityDsc, but the default text passed is "Activity", not
                ' a spaced-out form of the key.
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_ActivityDsc"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_ActivityDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' In Visual Basic, comparing a String to "" with = also matches Nothing. A
                        ' missing linked record and an empty description therefore both hide the
                        ' label in Details mode.
                        If ProgressedFrom_ActivityDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The posting area identifier. Format is an XPath style path statement, ie /some/where/toe which represents areas of a hierarchy. Should begin with a /, can end with a /, * can be used as a wildcard at the end of the path.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("", "Area")>
    Public ReadOnly Property ProgressedFrom_Area As Guid?
        Get
            ' The sample is a non-null Guid, so the Is Nothing test at 610 shows the control in
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.Area

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_Area"/>.
    ''' As we don't have a specific label we use a default label of "Area translated as Languagestring for "Area" 
    ''' </summary>
    ''' <returns>"Area translated for Languagestring "Area""</returns>
    ''' <seealso cref="ProgressedFrom_Area"/>
    Public ReadOnly Property ProgressedFrom_Area_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_Area", result) = False Then
                ' The language key and the default text are both "Area".
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_Area"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_Area_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_Area")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' In Details mode only a null Area hides the control. It is null whenever
                        ' the linked record is absent.
                        If ProgressedFrom_Area Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside Details mode the control shows even when Area is null.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The requested posting area identifier.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("", "RequestedArea")>
    Public ReadOnly Property ProgressedFrom_RequestedArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return ProgressedFrom_TuitionApplicantLK?.RequestedArea

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="ProgressedFrom_RequestedArea"/>.
    ''' As we don't have a specific label we use a default label of "Requested Area translated as Languagestring for "RequestedArea" 
    ''' </summary>
    ''' <returns>"Requested Area translated for Languagestring "RequestedArea""</returns>
    ''' <seealso cref="ProgressedFrom_RequestedArea"/>
    Public ReadOnly Property ProgressedFrom_RequestedArea_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("ProgressedFrom_RequestedArea", result) = False Then
                Return XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="ProgressedFrom_RequestedArea"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property ProgressedFrom_RequestedArea_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ProgressedFrom_RequestedArea")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' As at 610, only null hides it. Any stored identifier counts as a value
                        ' and shows the control.
                        If ProgressedFrom_RequestedArea Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A unique identifier to hold the pupils ID
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public ReadOnly Property TransferedFrom_PupilID As Guid?
        Get
            ' The sample is non-null, so the test at 750 shows the control at design time.
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return TransferedFrom_TuitionApplicantLK?.PupilID

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_PupilID"/>.
    ''' As we don't have a specific label we use a default label of "Pupil ID translated as Languagestring for "PupilID" 
    ''' </summary>
    ''' <returns>"Pupil ID translated for Languagestring "PupilID""</returns>
    ''' <seealso cref="TransferedFrom_PupilID"/>
    Public ReadOnly Property TransferedFrom_PupilID_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_PupilID", result) = False Then
                Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="TransferedFrom_PupilID"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property TransferedFrom_PupilID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_PupilID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' Only null hides the control. TransferedFrom_PupilID is null whenever the
                        ' transfer-source record is not loaded.
                        If TransferedFrom_PupilID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A unique identifier that links to the Contact who will manage the registrations and administration details of the enrolments
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "Booker")>
    Public ReadOnly Property TransferedFrom_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return TransferedFrom_TuitionApplicantLK?.Booker

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_Booker"/>.
    ''' As we don't have a specific label we use a default label of "Booker translated as Languagestring for "Booker" 
    ''' </summary>
    ''' <returns>"Booker translated for Languagestring "Booker""</returns>
    ''' <seealso cref="TransferedFrom_Booker"/>
    Public ReadOnly Property TransferedFrom_Booker_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Booker", result) = False Then
                Return XperiosLanguage.GetLanguageString("Booker", "Booker")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="TransferedFrom_Booker"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property TransferedFrom_Booker_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_Booker")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' In Details mode a null Booker hides the control, and any stored
                        ' identifier shows it.
                        If TransferedFrom_Booker Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Defines the type of service being offered. Pick list of Tuition or Other Services.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return an empty value.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public ReadOnly Property TransferedFrom_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return If(TransferedFrom_TuitionApplicantLK?.ServiceType, Guid.Empty)

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_ServiceType"/>.
    ''' As we don't have a specific label we use a default label of "Service Type translated as Languagestring for "ServiceType" 
    ''' </summary>
    ''' <returns>"Service Type translated for Languagestring "ServiceType""</returns>
    ''' <seealso cref="TransferedFrom_ServiceType"/>
    Public ReadOnly Property TransferedFrom_ServiceType_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_ServiceType", result) = False Then
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="TransferedFrom_ServiceType"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property TransferedFrom_ServiceType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_ServiceType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' A Select Case with only Case Else means that, without an override, the
                    ' control shows in every view mode, Details included, whatever the value. Only
                    ' the override can hide it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A unique identifier to connect to the contact details of the individual in the Venue Staffing area for the Coregister
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return an empty value.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public ReadOnly Property TransferedFrom_VenueContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return If(TransferedFrom_TuitionApplicantLK?.VenueContactID, Guid.Empty)

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_VenueContactID"/>.
    ''' As we don't have a specific label we use a default label of "Venue Contact ID translated as Languagestring for "VenueContactID" 
    ''' </summary>
    ''' <returns>"Venue Contact ID translated for Languagestring "VenueContactID""</returns>
    ''' <seealso cref="TransferedFrom_VenueContactID"/>
    Public ReadOnly Property TransferedFrom_VenueContactID_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_VenueContactID", result) = False Then
                Return XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="TransferedFrom_VenueContactID"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property TransferedFrom_VenueContactID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_VenueContactID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The control is shown in every view mode, including Details, because the
                    ' value is never null. Only an override of Hide removes it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A unique identifier to connect to the contact details of the individual requesting the invoices to be raised for the Tuition. Can be the same as the Booker record.
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property TransferedFrom_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return TransferedFrom_TuitionApplicantLK?.Debtor

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_Debtor"/>.
    ''' As we don't have a specific label we use a default label of "Debtor translated as Languagestring for "Debtor" 
    ''' </summary>
    ''' <returns>"Debtor translated for Languagestring "Debtor""</returns>
    ''' <seealso cref="TransferedFrom_Debtor"/>
    Public ReadOnly Property TransferedFrom_Debtor_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Debtor", result) = False Then
                Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="TransferedFrom_Debtor"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property TransferedFrom_Debtor_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_Debtor")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' In Details mode a null Debtor hides the control. A debtor that is the
                        ' same contact as the Booker still counts as a value.
                        If TransferedFrom_Debtor Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Marks the activity this enrollment came from
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property TransferedFrom_ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return TransferedFrom_TuitionApplicantLK?.ActivityPlan

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_ActivityPlan"/>.
    ''' As we don't have a specific label we use a default label of "Activity Plan translated as Languagestring for "ActivityPlan" 
    ''' </summary>
    ''' <returns>"Activity Plan translated for Languagestring "ActivityPlan""</returns>
    ''' <seealso cref="TransferedFrom_ActivityPlan"/>
    Public ReadOnly Property TransferedFrom_ActivityPlan_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_ActivityPlan", result) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Label for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="TransferedFrom_ActivityPlan"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property TransferedFrom_ActivityPlan_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityPlan")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' The control is hidden in Details mode only when the plan reference is
                        ' null.
                        If TransferedFrom_ActivityPlan Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of the succesful completion of the Application from the Quick Register process
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return an empty value.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime As Date
        Get
            ' The sample date is later than Date.MinValue, so the test at 1158 shows the control
            ' at design time and the formatter at 1117 has a real date to render.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return If(TransferedFrom_TuitionApplicantLK?.ApplicationDateTime, Date.MinValue)

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Formatted version of the Value held by <see cref="TransferedFrom_ApplicationDateTime"/>.
    ''' </summary>
    ''' <returns>Value of <see cref="TransferedFrom_ApplicationDateTime"/> as a formatted string</returns>
    ''' <seealso cref="TransferedFrom_ApplicationDateTime"/>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Formatted As String
        Get
            Dim result = ""
            ' A formatter override for this field is asked first. The fixed pattern below is used
            ' only when it returns False.
            If UserGetFormattedValue("TransferedFrom_ApplicationDateTime", result) = False Then
                ' This formats with the UI culture, so the month abbreviation follows the display
                ' language. The pattern gives a two-digit day, an abbreviated month and a
                ' two-digit year. Under an English UI culture the design sample renders as
                ' "01-Jan-00" and the Date.MinValue fallback as "01-Jan-01", not as blank.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_ApplicationDateTime)
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_ApplicationDateTime"/>.
    ''' As we don't have a specific label we use a default label of "Application Date Time translated as Languagestring for "ApplicationDateTime" 
    ''' </summary>
    ''' <returns>"Application Date Time translated for Languagestring "ApplicationDateTime""</returns>
    ''' <seealso cref="TransferedFrom_ApplicationDateTime"/>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_ApplicationDateTime", result) = False Then
                Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Else
                Return result
            End If
        End Get
    End Property

    ''' <summary>
    ''' Check to see if the Control for this field should be visible.
    ''' </summary>
    ''' <value>Uses the <see cref="TransferedFrom_ApplicationDateTime"/> value to determine if it should be visible or not.
    ''' </value>
    ''' <returns>If <see cref="ViewMode"/> is Details then Visible if there is a value otherwise based on the 
    ''' visible state of the Value</returns>
    Public ReadOnly Property TransferedFrom_ApplicationDateTime_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TransferedFrom_ApplicationDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = FormViewModes.Details Then
                        ' For a Date, Nothing is the default value, midnight on 1 January 0001,
                        ' which equals Date.MinValue. The fallback at 1103 returns exactly that
                        ' when no linked record is loaded, so a missing application date hides the
                        ' control in Details mode and any other date shows it.
                        Return TransferedFrom_ApplicationDateTime <> Nothing
                    Else
                        ' Outside Details mode the control shows even when the date is
                        ' Date.MinValue.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A unique reference of the Uptake offer that was presented as a result of the Quick Register process
    ''' </summary>
    ''' <value>After determining that we have a LK object we just return the value from the linked LK object.  If we don't have a LK Object
    ''' then if we are in Design mode the we return a sample value otherwise if we are in run mode we return a null.
    ''' </value>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", maxlength:=20)>
    Public ReadOnly Property TransferedFrom_ApplicationRef As String
        Get
            ' The sample is returned before the transfer-source record is read, so it appears even
            ' with no record loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            End If

            ' The viewModel is not observing the specified LK Object so we don't have another option
            Return TransferedFrom_TuitionApplicantLK?.ApplicationRef

        End Get
    End Property

    ''' <summary>
    ''' Nominal value to get the Label associated with the the Value of <see cref="TransferedFrom_ApplicationRef"/>.
    ''' As we don't have a specific label we use a default label of "Application Ref translated as Languagestring for "ApplicationRef" 
    ''' </summary>
    ''' <returns>"Application Ref translated for Languagestring "ApplicationRef""</returns>
    ''' <seealso cref="TransferedFrom_ApplicationRef"/>
    Public ReadOnly Property TransferedFrom_ApplicationRef_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_ApplicationRef", result) = False Then
                Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Else
                Return result
            End If
        End Get
    End Property

End Class
