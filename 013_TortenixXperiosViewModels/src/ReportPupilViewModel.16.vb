Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading

Partial Public Class ReportPupilViewModel

#Region "View Model Fields"

    ''' <summary>
    ''' Test to see if the FirstName value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property StudyMember_FirstName_Visible As Boolean
        Get
            ' The key passed to UserCodeCheckVisibility is the literal property prefix. It must
            ' stay in step with the property name, or a per-field override stops matching. A Hide
            ' or Show override wins over the page mode. Any other result leaves the Select, and
            ' the getter returns False, the default for Boolean.
            Select Case UserCodeCheckVisibility("StudyMember_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode depends on the content. Add, Edit and any other mode show the
                    ' field whether or not it holds a value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, = and <> treat a Nothing string as equal to "", so both
                        ' a null and an empty first name hide the field in View mode.
                        Return StudyMember_FirstName <> "" '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LastName of related data.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property StudyMember_LastName As String
        Get
            ' In design mode the placeholder text is returned and StudyMember_StudyMemberLK is
            ' never read. Otherwise ?. yields Nothing when no related contact is loaded, so
            ' callers must accept Nothing as well as "".
            Return If(Bootstrapper.IsDesignMode, "(LastName Value)", StudyMember_StudyMemberLK?.LastName)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the LastName field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property StudyMember_LastName_Label As String
        Get
            ' The language key is the bare field name, not the prefixed property name. Fields of
            ' the same name on different related records therefore share one translation, while
            ' label overrides stay per property.
            Dim value As String = ""
            If Not UserGetLabelDsc("StudyMember_LastName", value) Then
                value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the LastName value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property StudyMember_LastName_Visible As Boolean
        Get
            ' Same rule as the first name: a Hide or Show override decides first, and the value is
            ' consulted only in View mode.
            Select Case UserCodeCheckVisibility("StudyMember_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing related contact gives Nothing, which compares equal to ""
                        ' here, so the field is hidden in View mode.
                        Return StudyMember_LastName <> "" '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' BlockAllCommunication of related data.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property StudyMember_BlockAllCommunication As Boolean
        Get
            ' The If operator evaluates only the chosen branch, so in design mode the related
            ' record is not touched and False is shown.
            Return If(Bootstrapper.IsDesignMode, False, StudyMember_StudyMemberLK?.BlockAllCommunication)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the BlockAllCommunication field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property StudyMember_BlockAllCommunication_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("StudyMember_BlockAllCommunication", value) Then
                value = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the BlockAllCommunication value should be visible.
    ''' </summary>
    ''' <remarks>
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode
    ''' </remarks>
    Public ReadOnly Property StudyMember_BlockAllCommunication_Visible As Boolean
        Get
            ' For this Boolean field every page mode below returns True. Only a Hide override can
            ' hide it, and False is treated as a real value, never as empty.
            Select Case UserCodeCheckVisibility("StudyMember_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                    End Select
                    ' Reached for any mode other than Add, Edit and View, which also shows the
                    ' field.
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TransValue of related data.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property StudyMember_TransValue As Decimal
        Get
            ' The design-time value of 1 is non-zero, so the designer both formats the amount and
            ' shows it in View mode.
            Return If(Bootstrapper.IsDesignMode, 1, StudyMember_StudyMemberLK?.TransValue)
        End Get
    End Property

    ''' <summary>
    ''' Get the formatted value for the TransValue field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property StudyMember_TransValue_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("StudyMember_TransValue", value) Then
                ' "{0:c}" with no provider uses CurrentCulture, not the CurrentUICulture used for
                ' the dates below. For example, 12.5 gives "£12.50" under en-GB and "$12.50" under
                ' en-US.
                value = String.Format("{0:c}", StudyMember_TransValue) '&Model$
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the TransValue field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property StudyMember_TransValue_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("StudyMember_TransValue", value) Then
                value = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the TransValue value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property StudyMember_TransValue_Visible As Boolean
        Get
            ' The override key must match the property prefix exactly, as with the other fields.
            Select Case UserCodeCheckVisibility("StudyMember_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. A TransValue of 0 is hidden in View mode, while
                        ' 0.01 is shown.
                        Return StudyMember_TransValue <> 0 '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PaidValue of related data.
    ''' </summary>
    <VSEditor("", "PaidValue")>
    Public ReadOnly Property StudyMember_PaidValue As Decimal
        Get
            ' As with TransValue, the design-time 1 keeps the amount visible and formatted in the
            ' designer.
            Return If(Bootstrapper.IsDesignMode, 1, StudyMember_StudyMemberLK?.PaidValue)
        End Get
    End Property

    ''' <summary>
    ''' Get the formatted value for the PaidValue field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property StudyMember_PaidValue_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("StudyMember_PaidValue", value) Then
                ' Currency symbol and decimal places come from CurrentCulture, so the same stored
                ' amount reads differently per culture.
                value = String.Format("{0:c}", StudyMember_PaidValue) '&Model$
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the PaidValue field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property StudyMember_PaidValue_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("StudyMember_PaidValue", value) Then
                value = XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the PaidValue value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property StudyMember_PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StudyMember_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A PaidValue of exactly 0 is hidden in View mode, even though nothing is
                        ' owed on that basis alone.
                        Return StudyMember_PaidValue <> 0 '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DateStarted of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property ReportTeacherID_DateStarted As Date?
        Get
            ' In design mode the date is always present, so the Formatted and Visible properties
            ' both show it in the designer.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), ReportTeacherID_TeacherLK?.DateStarted)
        End Get
    End Property

    ''' <summary>
    ''' Get the formatted value for the DateStarted field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DateStarted_Formatted As String
        Get
            ' Stays "" when there is no override and no date, so the view gets an empty string
            ' rather than Nothing.
            Dim value As String = ""
            If Not UserGetFormattedValue("ReportTeacherID_DateStarted", value) Then
                ' The null check means String.Format only ever receives a date that has a value.
                If ReportTeacherID_DateStarted IsNot Nothing Then
                    ' dd-MMM-yy gives a two-digit day, the month abbreviation of CurrentUICulture
                    ' and a two-digit year. Dates a century apart therefore print alike.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_DateStarted)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the DateStarted field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DateStarted_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_DateStarted", value) Then
                ' The language key is the bare name "DateStarted", shared by any other field with
                ' that name.
                value = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the DateStarted value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' IsNot Nothing on a Date? tests only for a value, so any date at all,
                        ' however early, counts as present.
                        Return ReportTeacherID_DateStarted IsNot Nothing '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DateFinished of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property ReportTeacherID_DateFinished As Date?
        Get
            ' Design mode returns the same fixed placeholder as DateStarted, so both always show
            ' in the designer.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), ReportTeacherID_TeacherLK?.DateFinished)
        End Get
    End Property

    ''' <summary>
    ''' Get the formatted value for the DateFinished field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DateFinished_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ReportTeacherID_DateFinished", value) Then
                ' Without a date and without an override, the result is "".
                If ReportTeacherID_DateFinished IsNot Nothing Then
                    ' Uses the same culture and pattern as DateStarted, so the two dates line up
                    ' when shown together.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_DateFinished)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the DateFinished field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DateFinished_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_DateFinished", value) Then
                value = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the DateFinished value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An open record with no finish date is hidden in View mode unless an
                        ' override says Show.
                        Return ReportTeacherID_DateFinished IsNot Nothing '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' PayReference of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property ReportTeacherID_PayReference As String
        Get
            ' Outside design mode, ?. yields Nothing when no teacher record is loaded.
            Return If(Bootstrapper.IsDesignMode, "(PayReference Value)", ReportTeacherID_TeacherLK?.PayReference)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the PayReference field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_PayReference_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_PayReference", value) Then
                value = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the PayReference value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" are equal under <>, so a missing teacher and a blank
                        ' reference both hide the field in View mode.
                        Return ReportTeacherID_PayReference <> "" '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DOB of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property ReportTeacherID_DOB As Date?
        Get
            ' The design-time placeholder date is always present, so DOB shows in the designer.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), ReportTeacherID_TeacherLK?.DOB)
        End Get
    End Property

    ''' <summary>
    ''' Get the formatted value for the DOB field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DOB_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("ReportTeacherID_DOB", value) Then
                ' Only a date with a value is formatted, and otherwise "" is returned.
                If ReportTeacherID_DOB IsNot Nothing Then
                    ' The two-digit year drops the century, so birth years a hundred years apart
                    ' format the same.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_DOB)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the DOB field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DOB_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_DOB", value) Then
                ' The language key and the text passed with it are both "DOB".
                value = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the DOB value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when no date is recorded, unless overridden.
                        Return ReportTeacherID_DOB IsNot Nothing '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' QualifiedTeacher of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property ReportTeacherID_QualifiedTeacher As Boolean
        Get
            ' The design-time value False is shown without reading ReportTeacherID_TeacherLK.
            Return If(Bootstrapper.IsDesignMode, False, ReportTeacherID_TeacherLK?.QualifiedTeacher)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the QualifiedTeacher field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_QualifiedTeacher_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_QualifiedTeacher", value) Then
                value = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the QualifiedTeacher value should be visible.
    ''' </summary>
    ''' <remarks>
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_QualifiedTeacher_Visible As Boolean
        Get
            ' Every page mode returns True below, so only a Hide override hides this flag.
            Select Case UserCodeCheckVisibility("ReportTeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                    End Select
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DfEENo of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property ReportTeacherID_DfEENo As String
        Get
            ' Outside design mode, Nothing is returned when no teacher record is loaded.
            Return If(Bootstrapper.IsDesignMode, "(DfEENo Value)", ReportTeacherID_TeacherLK?.DfEENo)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the DfEENo field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DfEENo_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_DfEENo", value) Then
                ' The language key is "DfEENo", the bare field name.
                value = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the DfEENo value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null or empty number hides the field in View mode.
                        Return ReportTeacherID_DfEENo <> "" '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TravelBase of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property ReportTeacherID_TravelBase As String
        Get
            ' Outside design mode, Nothing is returned when no teacher record is loaded.
            Return If(Bootstrapper.IsDesignMode, "(TravelBase Value)", ReportTeacherID_TeacherLK?.TravelBase)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the TravelBase field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_TravelBase_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_TravelBase", value) Then
                value = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the TravelBase value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null or empty travel base hides the field in View mode.
                        Return ReportTeacherID_TravelBase <> "" '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property ReportTeacherID_Area As Guid?
        Get
            ' Guid.Parse of the literal gives a Guid? that has a value in design mode, so Visible
            ' treats it as present.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ReportTeacherID_TeacherLK?.Area)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the Area field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_Area_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_Area", value) Then
                value = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the Area value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only Nothing counts as absent here. Any Guid value is shown in View
                        ' mode.
                        Return ReportTeacherID_Area IsNot Nothing '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Faculty of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property ReportTeacherID_Faculty As Guid?
        Get
            ' Like Area, the design-time Guid? has a value and so is visible in the designer.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ReportTeacherID_TeacherLK?.Faculty)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the Faculty field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_Faculty_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_Faculty", value) Then
                value = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the Faculty value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a Nothing faculty hides the field in View mode.
                        Return ReportTeacherID_Faculty IsNot Nothing '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LineManager of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property ReportTeacherID_LineManager As Guid?
        Get
            ' Like Area, the design-time Guid? has a value and so is visible in the designer.
            Return If(Bootstrapper.IsDesignMode, Guid.Parse("00000000-0000-0000-0000-000000000000"), ReportTeacherID_TeacherLK?.LineManager)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the LineManager field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_LineManager_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_LineManager", value) Then
                value = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the LineManager value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a Nothing line manager hides the field in View mode.
                        Return ReportTeacherID_LineManager IsNot Nothing '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' TeacherQualification of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property ReportTeacherID_TeacherQualification As String
        Get
            ' Outside design mode, Nothing is returned when no teacher record is loaded.
            Return If(Bootstrapper.IsDesignMode, "(TeacherQualification Value)", ReportTeacherID_TeacherLK?.TeacherQualification)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the TeacherQualification field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_TeacherQualification_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_TeacherQualification", value) Then
                value = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the TeacherQualification value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_TeacherQualification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" compare equal, so both hide the qualification text in
                        ' View mode.
                        Return ReportTeacherID_TeacherQualification <> "" '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BioText of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property ReportTeacherID_BioText As String
        Get
            ' Outside design mode, Nothing is returned when no teacher record is loaded.
            Return If(Bootstrapper.IsDesignMode, "(BioText Value)", ReportTeacherID_TeacherLK?.BioText)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the BioText field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_BioText_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_BioText", value) Then
                value = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the BioText value should be visible.
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode or if it has a value.
    ''' </summary>
    Public ReadOnly Property ReportTeacherID_BioText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReportTeacherID_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A null or empty bio hides the field in View mode. Whitespace-only text
                        ' counts as a value and is shown.
                        Return ReportTeacherID_BioText <> "" '&Model$
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VisionModerator of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property ReportTeacherID_VisionModerator As Boolean
        Get
            ' The design-time value False is shown without reading ReportTeacherID_TeacherLK.
            Return If(Bootstrapper.IsDesignMode, False, ReportTeacherID_TeacherLK?.VisionModerator)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the VisionModerator field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_VisionModerator_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_VisionModerator", value) Then
                value = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the VisionModerator value should be visible.
    ''' </summary>
    ''' <remarks>
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_VisionModerator_Visible As Boolean
        Get
            ' Every page mode returns True below, so only a Hide override hides this flag.
            Select Case UserCodeCheckVisibility("ReportTeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                    End Select
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VisionAdministrator of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property ReportTeacherID_VisionAdministrator As Boolean
        Get
            ' The design-time value False is shown without reading ReportTeacherID_TeacherLK.
            Return If(Bootstrapper.IsDesignMode, False, ReportTeacherID_TeacherLK?.VisionAdministrator)
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the VisionAdministrator field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_VisionAdministrator_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_VisionAdministrator", value) Then
                value = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Test to see if the VisionAdministrator value should be visible.
    ''' </summary>
    ''' <remarks>
    ''' Rule is; if a value of Show / Hide has been supplied then use this otherwise
    ''' show the value if it is edit mode
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_VisionAdministrator_Visible As Boolean
        Get
            ' Every page mode returns True below, so only a Hide override hides this flag.
            Select Case UserCodeCheckVisibility("ReportTeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            Return True

                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True

                    End Select
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck of related data.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property ReportTeacherID_DBSCheck As Date?
        Get
            ' The design-time placeholder date is always present, so the formatted check date
            ' shows in the designer.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), ReportTeacherID_TeacherLK?.DBSCheck)
        End Get
    End Property

    ''' <summary>
    ''' Get the formatted value for the DBSCheck field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DBSCheck_Formatted As String
        Get
            Dim value As String = ""
            ' A formatting override takes precedence. Without one, a missing date yields "".
            If Not UserGetFormattedValue("ReportTeacherID_DBSCheck", value) Then
                If ReportTeacherID_DBSCheck IsNot Nothing Then
                    ' Same culture and dd-MMM-yy pattern as the other teacher dates.
                    value = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ReportTeacherID_DBSCheck)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Get the Label description for the DBSCheck field
    ''' </summary>
    ''' <remarks>
    ''' This is either hardcoded or via script
    ''' </remarks>
    Public ReadOnly Property ReportTeacherID_DBSCheck_Label As String
        Get
            Dim value As String = ""
            If Not UserGetLabelDsc("ReportTeacherID_DBSCheck", value) Then
                ' The language key "DBSCheck" is the bare field name and is also the text passed
                ' with it.
                value = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return value
        End Get
    End Property

#End Region

End Class
