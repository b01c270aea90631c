' Presents the exam session record behind an activity plan as read-only, display-ready properties,
' with one region per tblExamSession column. Each value getter returns a fixed placeholder in
' design mode; otherwise it reads the matching member of ExamSession_ExamSessionLK and falls back
' to its type's default when that object is Nothing. The _Label, _Formatted and _Visible
' companions first consult a user hook keyed by the field's name string (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility), and apply their built-in default only when the
' hook does not decide. Most visibility defaults depend on ViewMode and on whether the value is
' blank, so they call the value getters, which read the lookup object again. The getters keep no
' state of their own, so each read reflects whatever ExamSession_ExamSessionLK holds at that
' moment.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel

#Region "Properties tblExamSession"
#Region "ExamSession_ServiceType"
    ''' <summary>
    ''' Visibility is resolved in two stages. An explicit Hide or Show from UserCodeCheckVisibility
    ''' decides outright. Notspecified falls through to a ViewMode-based default. Any other enum
    ''' value hides the field. The key string passed to the hook must match the one the hook
    ''' implementation expects, so renaming the property does not rename the key.
    ''' </summary>
    Public ReadOnly Property ExamSession_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The three ViewMode cases contain no statements. Under Notspecified, control
                    ' therefore leaves the Select and reaches the final Return True, so the field
                    ' shows in Add, Edit, View and any other mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                ' A CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field instead of reaching the default below.
                Case Else
                    Return False
            End Select
            ' Only the Notspecified path arrives here, because every other branch above returns
            ' directly.
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_StartDate"
    ''' <summary>
    ''' The VSEditor attribute ties this getter to the StartDate column of tblExamSession. Each
    ''' field region below repeats this shape with its own column name and, for text columns, a
    ''' MaxLength argument.
    ''' </summary>
    <VSEditor("tblExamSession", "StartDate")>
    Public ReadOnly Property ExamSession_StartDate() As DateTime
        Get
            ' In design mode the getter returns before touching ExamSession_ExamSessionLK, so it
            ' needs no loaded record. The string literal becomes a DateTime through Visual Basic's
            ' implicit string-to-Date conversion, which reads the text under the current culture.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            ' The lookup is copied into a local, so the Nothing test and the member read below use
            ' the same object.
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' For a DateTime, Nothing means DateTime.MinValue, not a null. A missing record
                ' therefore cannot be told apart from a stored MinValue. The _Visible getter
                ' detects this case by comparing with Nothing, and _Formatted prints MinValue
                ' rather than a blank.
                Return Nothing
            Else
                Return vm.StartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' If UserGetFormattedValue returns True, whatever it left in val is returned untouched.
    ''' Otherwise the date is formatted as dd-MMM-yy: a two-digit day, the abbreviated month name
    ''' and a two-digit year, joined by literal hyphens.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Formatted() As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("ExamSession_StartDate", val) Then
                ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so the
                ' text follows the interface language. ExamSession_StartDate is evaluated here, so
                ' with no record loaded this formats DateTime.MinValue.
                val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_StartDate)
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' The label is overridable first. Only when UserGetLabelDsc returns False does the code look
    ''' up the language string for key StartDate, passing the English caption as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_StartDate", val) Then
                val = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Unlike the fixed-default fields, Notspecified here hides the date in View mode when it is
    ''' blank. In Add, Edit or any other mode it stays visible whatever its value.
    ''' </summary>
    Public ReadOnly Property ExamSession_StartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a DateTime with Nothing tests for DateTime.MinValue. For
                        ' example, in View mode with ExamSession_ExamSessionLK Nothing, the getter
                        ' returns Nothing, this test is True and the field is hidden; a loaded
                        ' record with a real date shows it.
                        If ExamSession_StartDate = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_EndDate"
    ''' <summary>
    ''' Same shape as StartDate, but bound to the EndDate column.
    ''' </summary>
    <VSEditor("tblExamSession", "EndDate")>
    Public ReadOnly Property ExamSession_EndDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is not MinValue, so a designer preview in View mode
                ' would show the field.
                Return "01-Jan-2000"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' With no record this yields DateTime.MinValue, which the _Visible and _Formatted
                ' getters below receive unchanged.
                Return Nothing
            Else
                Return vm.EndDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook result wins when UserGetFormattedValue returns True. Otherwise the same dd-MMM-yy
    ''' pattern and UI culture as the other date fields are used, so all four dates read alike.
    ''' </summary>
    Public ReadOnly Property ExamSession_EndDate_Formatted() As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("ExamSession_EndDate", val) Then
                val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_EndDate)
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_EndDate_Label As String
        Get
            Dim val As String = ""
            ' Falls back to the language key EndDate with the English caption when no user label
            ' is supplied.
            If Not UserGetLabelDsc("ExamSession_EndDate", val) Then
                val = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_EndDate_Visible() As Boolean
        Get
            ' The Hide/Show/Notspecified/other handling matches the StartDate version exactly;
            ' only the key and the value tested differ.
            Select Case UserCodeCheckVisibility("ExamSession_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing record or a stored DateTime.MinValue hides the end date in
                        ' View mode.
                        If ExamSession_EndDate = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_AcademicYear"
    ''' <summary>
    ''' A non-nullable Guid reference to the academic year.
    ''' </summary>
    <VSEditor("tblExamSession", "AcademicYear")>
    Public ReadOnly Property ExamSession_AcademicYear() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Guid.Parse runs on every design-mode read; it would throw only if the literal
                ' were malformed.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' A non-nullable Guid cannot be absent, so with no record Nothing becomes Guid's
                ' default value, and callers cannot tell that apart from a stored default.
                Return Nothing
            Else
                Return vm.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_AcademicYear_Label As String
        Get
            Dim val As String = ""
            ' The fallback caption is used only when UserGetLabelDsc returns False.
            If Not UserGetLabelDsc("ExamSession_AcademicYear", val) Then
                val = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' No emptiness test is made for this Guid. Under Notspecified it is visible in every mode,
    ''' including View with no record loaded.
    ''' </summary>
    Public ReadOnly Property ExamSession_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty case arms fall through to Return True, the same as in ServiceType.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_FullDsc"
    ''' <summary>
    ''' A text column with MaxLength 10000 passed to VSEditor. The getter itself does not check the
    ''' length of what it returns.
    ''' </summary>
    <VSEditor("tblExamSession", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_FullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is non-empty, so the field would be visible in a
                ' View-mode preview.
                Return "(FullDsc Value)"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' Returns a null reference, not an empty string. Callers that dereference the
                ' result must allow for Nothing; the = "" test in _Visible already treats the two
                ' alike.
                Return Nothing
            Else
                Return vm.FullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_FullDsc_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_FullDsc", val) Then
                ' The language key is FullDsc, but the English fallback caption is the shorter
                ' "Full".
                val = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' In View mode under Notspecified, a blank description is hidden; Add and Edit keep it
    ''' visible.
    ''' </summary>
    Public ReadOnly Property ExamSession_FullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic's = on strings treats Nothing and "" as equal, so a missing
                        ' record and an empty description both hide the field. Whitespace-only
                        ' text is not equal to "" and stays visible.
                        If ExamSession_FullDsc = "" Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_Audience"
    ''' <summary>
    ''' Another 10000-character text column, handled exactly like FullDsc.
    ''' </summary>
    <VSEditor("tblExamSession", "Audience", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Audience() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' Nothing here, rather than an empty string, is what the = "" test in _Visible
                ' catches for a missing record.
                Return Nothing
            Else
                Return vm.Audience
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_Audience_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_Audience", val) Then
                ' The language key and the English fallback are the same word here.
                val = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_Audience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same Nothing-or-empty test as FullDsc. For example, Audience =
                        ' Nothing in View mode hides the field, while Audience = "All" shows it.
                        If ExamSession_Audience = "" Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_ActivitySection"
    ''' <summary>
    ''' A nullable Guid. Unlike the non-nullable Guid fields, a missing record yields a value that
    ''' reports no value.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivitySection")>
    Public ReadOnly Property ExamSession_ActivitySection() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Returning a parsed Guid makes HasValue True, so in design mode the View-mode
                ' check below would keep the field visible.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' Nothing converted to Guid? is an instance whose HasValue is False. This is
                ' distinct from every stored Guid, including the default one.
                Return Nothing
            Else
                Return vm.ActivitySection
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivitySection_Label As String
        Get
            Dim val As String = ""
            ' A user label, when supplied, replaces the Activity Section caption.
            If Not UserGetLabelDsc("ExamSession_ActivitySection", val) Then
                val = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue separates a missing reference from a present one. Both a
                        ' missing record and a record whose ActivitySection is unset hide the
                        ' field in View mode.
                        If Not ExamSession_ActivitySection.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_ActivityLevel"
    ''' <summary>
    ''' A nullable Guid like ActivitySection, with the same missing-value behaviour.
    ''' </summary>
    <VSEditor("tblExamSession", "ActivityLevel")>
    Public ReadOnly Property ExamSession_ActivityLevel() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' No record gives a Guid? without a value, which _Visible tests with HasValue.
                Return Nothing
            Else
                Return vm.ActivityLevel
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivityLevel_Label As String
        Get
            Dim val As String = ""
            ' Label resolution follows the same hook-then-language order as every other field
            ' here.
            If Not UserGetLabelDsc("ExamSession_ActivityLevel", val) Then
                val = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an ActivityLevel without a value is hidden. In Add and
                        ' Edit the field shows regardless.
                        If Not ExamSession_ActivityLevel.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_MinimumRequirements"
    ''' <summary>
    ''' A long text column, with MaxLength 10000 passed to VSEditor.
    ''' </summary>
    <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_MinimumRequirements() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' A null reference when no record is loaded; the = "" test in _Visible treats it
                ' as blank.
                Return Nothing
            Else
                Return vm.MinimumRequirements
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
        Get
            Dim val As String = ""
            ' Overridable label with the Minimum Requirements English caption as fallback.
            If Not UserGetLabelDsc("ExamSession_MinimumRequirements", val) Then
                val = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_MinimumRequirements_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to "" here, so either hides the
                        ' requirements in View mode.
                        If ExamSession_MinimumRequirements = "" Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_Instructions"
    ''' <summary>
    ''' A long text column, with MaxLength 10000 passed to VSEditor.
    ''' </summary>
    <VSEditor("tblExamSession", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Instructions() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' No record gives a null string, which the View-mode test below treats as empty.
                Return Nothing
            Else
                Return vm.Instructions
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_Instructions_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_Instructions", val) Then
                ' The language key and the English fallback text are both Instructions.
                val = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, instructions that are missing or empty are hidden; any
                        ' non-empty text, even spaces, keeps them visible.
                        If ExamSession_Instructions = "" Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_LedgerCode"
    ''' <summary>
    ''' A non-nullable Guid. Like AcademicYear, a missing record comes back as Guid's default value
    ''' rather than as an absent value.
    ''' </summary>
    <VSEditor("tblExamSession", "LedgerCode")>
    Public ReadOnly Property ExamSession_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' Nothing converts to Guid's default value here, because the return type is not
                ' nullable.
                Return Nothing
            Else
                Return vm.LedgerCode
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_LedgerCode_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_LedgerCode", val) Then
                ' Falls back to the Ledger Code caption under language key LedgerCode.
                val = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The case arms are empty, so Notspecified shows the ledger code in every
                    ' mode, with no blank check.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_ExamSessionStatus"
    ''' <summary>
    ''' A one-character status code, with MaxLength 1 passed to VSEditor. The codes the _Formatted
    ''' getter recognises are L and P.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:=1)>
    Public ReadOnly Property ExamSession_ExamSessionStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is the Live code, so a preview shows the Live
                ' caption through _Formatted.
                Return "L"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' A missing record gives Nothing, which _Formatted turns into "" and _Visible
                ' treats as blank.
                Return Nothing
            Else
                Return vm.ExamSessionStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' A hook-supplied text wins. Otherwise the code is mapped to a caption: L gives Live, P gives
    ''' Pending, and any other code gives an empty string. These captions are literal English text
    ''' and do not pass through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted() As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("ExamSession_ExamSessionStatus", val) Then
                ' A null status is handled before the Select, so a missing record produces an
                ' empty caption.
                If ExamSession_ExamSessionStatus Is Nothing Then
                    val = ""
                Else
                    ' Each read of ExamSession_ExamSessionStatus goes back to the lookup object,
                    ' so the Is Nothing test and the Select read it separately.
                    Select Case ExamSession_ExamSessionStatus
                        Case "L" : val = "Live"
                        Case "P" : val = "Pending"
                        Case Else : val = ""
                    End Select
                End If
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
        Get
            Dim val As String = ""
            ' The label override and fallback follow the same pattern as the other fields.
            If Not UserGetLabelDsc("ExamSession_ExamSessionStatus", val) Then
                val = XperiosLanguage.GetLanguageString("ExamSessionStatus", "Exam Session Status")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only a Nothing or empty status hides the field in View mode. An
                        ' unrecognised code such as X stays visible, although its _Formatted text
                        ' is empty.
                        If ExamSession_ExamSessionStatus = "" Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Live option on its own, under hook key ExamSession_ExamSessionStatus_Live.
    ''' There is no ViewMode or value test: Hide returns False, while Show and Notspecified return
    ''' True.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Live_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Enum values not matched by any case fall out of the Select and hide the option, the
            ' same result as the Case Else used elsewhere.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Pending option on its own, under hook key
    ''' ExamSession_ExamSessionStatus_Pending, with the same rules as the Live option. Hiding one
    ''' option does not affect the other or the status field itself.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Pending_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "ExamSession_ExamBoard"
    ''' <summary>
    ''' A non-nullable Guid for the exam board; with no record it returns Guid's default value.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamBoard")>
    Public ReadOnly Property ExamSession_ExamBoard() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.ExamBoard
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamBoard_Label As String
        Get
            Dim val As String = ""
            ' Uses the Exam Board fallback caption when no user label is supplied.
            If Not UserGetLabelDsc("ExamSession_ExamBoard", val) Then
                val = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamBoard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty ViewMode arms leave the exam board visible in every mode under
                    ' Notspecified.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_VATCode"
    ''' <summary>
    ''' A non-nullable Guid, read the same way as LedgerCode and ExamBoard.
    ''' </summary>
    <VSEditor("tblExamSession", "VATCode")>
    Public ReadOnly Property ExamSession_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                Return Nothing
            Else
                Return vm.VATCode
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_VATCode_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_VATCode", val) Then
                ' The English fallback here is VATCode, with no space, unlike the spaced captions
                ' of the other fields.
                val = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No blank check and no mode-specific branch, so Notspecified shows the VAT
                    ' code in every mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_AdditionalInformationForm"
    ''' <summary>
    ''' A nullable Guid. A missing record or an unset form reference both report no value.
    ''' </summary>
    <VSEditor("tblExamSession", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' Nothing becomes a Guid? without a value, which the HasValue test in _Visible
                ' relies on.
                Return Nothing
            Else
                Return vm.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_AdditionalInformationForm", val) Then
                val = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, no form reference hides the field; in Add and Edit it
                        ' shows regardless.
                        If Not ExamSession_AdditionalInformationForm.HasValue Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_OpenDate"
    ''' <summary>
    ''' A DateTime column, read exactly like StartDate and EndDate.
    ''' </summary>
    <VSEditor("tblExamSession", "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' No record gives DateTime.MinValue, which both _Formatted and _Visible then see.
                Return Nothing
            Else
                Return vm.OpenDate
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Formatted() As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("ExamSession_OpenDate", val) Then
                ' The same dd-MMM-yy pattern under CurrentUICulture keeps OpenDate consistent with
                ' the other date fields.
                val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_OpenDate)
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_OpenDate", val) Then
                val = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Equality with Nothing tests for DateTime.MinValue, so a missing record
                        ' hides the open date in View mode.
                        If ExamSession_OpenDate = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_CloseDate"
    ''' <summary>
    ''' The last date column, following the OpenDate pattern.
    ''' </summary>
    <VSEditor("tblExamSession", "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate() As DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' No record gives DateTime.MinValue, which both _Formatted and _Visible then see.
                Return Nothing
            Else
                Return vm.CloseDate
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Formatted() As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("ExamSession_CloseDate", val) Then
                ' CurrentUICulture supplies the month abbreviation for the close date.
                val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_CloseDate)
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_CloseDate", val) Then
                val = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A MinValue close date, including one from a missing record, hides the
                        ' field in View mode.
                        If ExamSession_CloseDate = Nothing Then
                            Return False
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_RequestSubject"
    ''' <summary>
    ''' A Boolean flag. Design mode and a missing record both return False, so False cannot tell
    ''' "not requested" from "no record".
    ''' </summary>
    <VSEditor("tblExamSession", "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                ' This returns False explicitly rather than Nothing; for a Boolean both mean
                ' False.
                Return False
            Else
                Return vm.RequestSubject
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestSubject_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestSubject", val) Then
                ' Overridable label with the Request Subject English fallback.
                val = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestSubject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value test is possible for a Boolean in this pattern. The empty arms
                    ' leave the flag visible in every mode under Notspecified.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_RequestGrade"
    ''' <summary>
    ''' A Boolean flag read the same way as RequestSubject, with False for design mode and for a
    ''' missing record.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim vm = ExamSession_ExamSessionLK
            If vm Is Nothing Then
                Return False
            Else
                Return vm.RequestGrade
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestGrade_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestGrade", val) Then
                ' Falls back to the Request Grade caption when no user label is supplied.
                val = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestGrade_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty ViewMode arms make Notspecified show this flag in every mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                        Case TortenixCoreEnums.ViewModeEnum.View
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region "ExamSession_RequestTimeSlot"
    ''' <summary>
    ''' A Boolean flag read the same way as RequestSubject and RequestGrade.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim vm = ExamSession_ExamSessionLK
            ' When the lookup object is Nothing the flag reads as False, the same as an explicit
            ' False stored on the record.
            If vm Is Nothing Then
                Return False
            Else
                Return vm.RequestTimeSlot
            End If
        End Get
    End Property

#End Region
#End Region


End Class
