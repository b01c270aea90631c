' Exposes fields of the related TuitionApplicant_TuitionApplicantLK object as read-only view-model
' properties, each with a localised label, a visibility flag and, for Single values, a formatted
' string. Every value getter returns a fixed placeholder in design mode and otherwise reads the
' lookup through a null-conditional access, so a missing lookup yields Nothing rather than an
' exception. Label and visibility getters first ask the user hooks UserGetLabelDsc and
' UserCodeCheckVisibility, and fall back to built-in rules only when those hooks decline. Most
' visibility fallbacks hide an empty value in ResultModify mode and show the field in every other
' mode. The two async functions at the end fetch the ExamRecord item from the server only while
' ItemModel has not been loaded.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModel

    ''' <summary>
    ''' Visibility is decided in two stages: an explicit Hide or Show from user code wins outright,
    ''' and only Notspecified falls through to the view-mode rule below.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherLastName_Visible As Boolean
        Get
            ' The key passed here must match the property name, because user code identifies
            ' fields by these strings.
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherLastName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only result that reaches the built-in rule.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' In ResultModify mode a field with no content is hidden so that only
                        ' filled-in values appear. Every other view mode shows the field.
                        Case ViewModeEnum.ResultModify
                            ' VB string equality treats Nothing as equal to "", so a missing
                            ' lookup or a Nothing last name both hide the field here.
                            If Me.TuitionApplicant_TeacherLastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute arguments pair this property with column ActivityRateDsc of tblActivityRate
    ''' and a maximum length of 500 characters.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc As String
        Get
            ' In design mode there is no loaded lookup, so a readable placeholder string is
            ' returned for the designer to display.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                ' The null-conditional access returns Nothing when the lookup object has not been
                ' set.
                Return TuitionApplicant_TuitionApplicantLK?.ActivityRateDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Label As String
        Get
            Dim returnValue As String = ""
            ' The hook's Boolean result says whether it supplied a label. When it returns True,
            ' the content of returnValue is used as the label. When it returns False, the language
            ' table is asked for key ActivityRateDsc with "Activity Rate" as the default text.
            If UserGetLabelDsc("TuitionApplicant_ActivityRateDsc", returnValue) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Visible As Boolean
        Get
            ' Same two-stage rule as the other visibility properties: a user-code decision first,
            ' then the view-mode rule.
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRateDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' A Nothing description compares equal to "" in VB, so it is hidden in
                            ' ResultModify just like an empty one.
                            If Me.TuitionApplicant_ActivityRateDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer? keeps a missing lookup or an unset duration as Nothing, distinct from 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TuitionApplicant_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is 1, a non-zero value, so the field also counts as
                ' present in the ResultModify rule.
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.PupilDuration
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilDuration_Label As String
        Get
            Dim returnValue As String = ""
            ' Falls back to language key PupilDuration with default text "Pupil Duration" when no
            ' user label is supplied.
            If UserGetLabelDsc("TuitionApplicant_PupilDuration", returnValue) = False Then
                Return XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDuration")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' The comparison is lifted over Integer?, so Nothing = 0 yields
                            ' Nothing, which If treats as False. Traced: a value of 0 hides the
                            ' field, 5 shows it, and Nothing also shows it because it takes the
                            ' Else branch.
                            If Me.TuitionApplicant_PupilDuration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Single? value taken from the lookup. It also has a _Formatted companion for display.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeEquiv
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted text comes from user code when the hook supplies it, and otherwise from a
    ''' plain composite format of the raw value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Formatted As String
        Get
            Dim returnValue As String = ""
            If UserGetFormattedValue("TuitionApplicant_ContactTimeEquiv", returnValue) = False Then
                ' String.Format renders a Nothing argument as an empty string, and a value such as
                ' 1.5 in the current culture, for example "1.5" or "1,5".
                Return String.Format("{0}", Me.TuitionApplicant_ContactTimeEquiv)
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeEquiv", returnValue) = False Then
                ' Falls back to language key ContactTimeEquiv with default text "Contact Time
                ' Equiv".
                Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeEquiv")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' This is a lifted Single? comparison. Exactly 0 hides the field,
                            ' while Nothing evaluates to Nothing and therefore falls to the
                            ' visible branch. Any non-zero value, such as 0.25, shows the field.
                            If Me.TuitionApplicant_ContactTimeEquiv = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A nullable Boolean flag; the design-time placeholder is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                ' False is returned so the designer shows a concrete flag value without a lookup.
                Return False
            Else
                Return TuitionApplicant_TuitionApplicantLK?.BandTimeEquivType
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_BandTimeEquivType", returnValue) = False Then
                Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BandTimeEquivType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified this flag is always
                    ' visible, whatever its value and even when it is Nothing.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Unrecognised visibility results still hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer? pupil count from the lookup; the design-time placeholder is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Pupils
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Pupils", returnValue) = False Then
                ' Falls back to language key ContactTimeBand1Pupils with default text "Contact
                ' Time Band 1 Pupils".
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Pupils")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' A lifted comparison: a count of 0 hides the field in ResultModify,
                            ' while a Nothing count leaves it visible.
                            If Me.TuitionApplicant_ContactTimeBand1Pupils = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Single? band duration from the lookup, with a _Formatted companion below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Duration
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Formatted As String
        Get
            Dim returnValue As String = ""
            If UserGetFormattedValue("TuitionApplicant_ContactTimeBand1Duration", returnValue) = False Then
                ' A Nothing duration formats as an empty string instead of failing.
                Return String.Format("{0}", Me.TuitionApplicant_ContactTimeBand1Duration)
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Duration", returnValue) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Duration")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' Exactly 0 hides the field in ResultModify. Nothing leaves it
                            ' visible, because the lifted comparison yields Nothing and If treats
                            ' that as False.
                            If Me.TuitionApplicant_ContactTimeBand1Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as band 1, reading ContactTimeBand2Duration from the lookup.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand2Duration
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Formatted As String
        Get
            Dim returnValue As String = ""
            If UserGetFormattedValue("TuitionApplicant_ContactTimeBand2Duration", returnValue) = False Then
                ' Same default formatting as the other Single values: an empty string for Nothing,
                ' culture-formatted text otherwise.
                Return String.Format("{0}", Me.TuitionApplicant_ContactTimeBand2Duration)
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeBand2Duration", returnValue) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand2Duration")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' Zero hides the field and Nothing does not, following the same
                            ' lifted-comparison rule as ContactTimeBand1Duration.
                            If Me.TuitionApplicant_ContactTimeBand2Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike the neighbouring fields, the attribute names table tblActivity and a shorter maximum
    ''' length of 100.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityDsc_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityDsc", returnValue) = False Then
                ' The language key is ActivityDsc, but the default text is just "Activity".
                Return XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' A Nothing or empty activity description hides the field in
                            ' ResultModify.
                            If Me.TuitionApplicant_ActivityDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names no table, only the column Area.
    ''' </summary>
    <VSEditor("", "Area")>
    Public ReadOnly Property TuitionApplicant_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid, so HasValue is True and the field
                ' counts as present at design time.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Area
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Area_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_Area", returnValue) = False Then
                Return XperiosLanguage.GetLanguageString("Area", "Area")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Area")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' Presence is tested with HasValue rather than by comparing against a
                            ' value, so any Guid counts as set and only Nothing hides the field.
                            If Me.TuitionApplicant_Area.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same shape as Area, reading RequestedArea from the lookup; the attribute again names no
    ''' table.
    ''' </summary>
    <VSEditor("", "RequestedArea")>
    Public ReadOnly Property TuitionApplicant_RequestedArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.RequestedArea
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_RequestedArea_Label As String
        Get
            Dim returnValue As String = ""
            If UserGetLabelDsc("TuitionApplicant_RequestedArea", returnValue) = False Then
                Return XperiosLanguage.GetLanguageString("RequestedArea", "Requested Area")
            Else
                Return returnValue
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_RequestedArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_RequestedArea")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ResultModify
                            ' Hidden in ResultModify only when no RequestedArea Guid is present.
                            If Me.TuitionApplicant_RequestedArea.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Lets callers await loading without tracking state themselves. The server is asked only while
    ''' ItemModel is Nothing, so repeated calls after a successful load cost no request.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync()
        Else
            ' A new, default ServerReplyContext stands for "already loaded", so callers get a
            ' non-Nothing result on both paths.
            Return New ServerReplyContext()
        End If
    End Function

    ''' <summary>
    ''' Delegates to the overload that takes the ExamRecord key, passing IncludeDependantsMask
    ''' through unchanged; its default of 0 requests no extra dependants flags.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(Me.ExamRecord, IncludeDependantsMask)
    End Function

End Class
