' Exposes each exam-session record field as a bindable property, paired with label, visibility and
' tooltip properties that consult user-defined overrides before falling back to language-string
' defaults. A read tries four sources in order: a design-mode placeholder, the live ItemModel, the
' LKExamSessionViewModel lookup, and finally the type's default. A write reaches only ItemModel
' and is reported through ChangePropertyValue, then RaisePropertyChanged, then PropertyModified.
' DisplayName and AbbrvDsc build captions through the same override-then-fallback chain, and
' AbbrvDsc can be derived from DisplayName. The remaining members hold the time-slot child
' collection, its current item, and a typed view of LKViewModel that every record getter uses as
' its second source.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region " Record Properties "

    ''' <summary>
    ''' RequestGrade getter: when neither ItemModel nor LKExamSessionViewModel is available, the
    ''' getter returns False. An unloaded view model therefore reads as unticked instead of failing.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestGrade")>
    Public Property RequestGrade As Boolean
        Get
            ' Design mode returns a fixed value before ItemModel is touched, so a designer surface
            ' can render the control without a loaded record.
            If IsDesignMode = True Then
                Return False
            End If

            ' ItemModel takes priority over the lookup view model. When both are present, the
            ' lookup value is never read.
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestGrade
            End If

            ' The lookup is keyed by the literal "RequestGrade". This key must stay in step with
            ' the model member and the notification name if the field is ever renamed.
            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of Boolean)("RequestGrade")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)

            ' Assignments are ignored when ItemModel is Nothing. A view model that wraps only a
            ' lookup record cannot be written through this setter.
            If ItemModel IsNot Nothing Then
                ' oldValue is read before ChangePropertyValue runs, so PropertyModified receives
                ' the value from before the assignment even when the model is changed.
                Dim oldValue As Boolean = ItemModel.RequestGrade

                ' Change notification is raised only when ChangePropertyValue returns True.
                ' PropertyModified below still runs on every assignment while ItemModel exists,
                ' including one that repeats the current value.
                If ChangePropertyValue(Of Boolean)(ItemModel.RequestGrade, value, "RequestGrade") = True Then
                    RaisePropertyChanged("RequestGrade")
                End If

                ' The old value, not the new one, is what is passed to PropertyModified, together
                ' with the field name and True.
                PropertyModified(Of Boolean)("RequestGrade", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption resolution: a user-defined label wins, and otherwise the language table supplies the
    ''' text.
    ''' </summary>
    Public ReadOnly Property RequestGrade_Label As String
        Get
            Dim DefinedDsc As String = ""

            ' DefinedDsc is handed to UserGetLabelDsc to receive the user caption. Only when that
            ' call returns False is the language table queried, with the field name as key and
            ' "Request Grade" as the default text.
            If UserGetLabelDsc("RequestGrade", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestGrade", "Request Grade")
            End If

            Return DefinedDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided by user code first: Hide and Show are final answers. Only Notspecified
    ''' falls through to the ViewMode check.
    ''' </summary>
    Public ReadOnly Property RequestGrade_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this flag every ViewMode yields True, so the field is shown whenever
                    ' user code leaves the decision open.
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            ' Reached only when UserCodeCheckVisibility returns an enum value other than Hide,
            ' Show or Notspecified.
            Return False
        End Get
    End Property

    Public ReadOnly Property RequestGrade_ToolTip As String
        Get
            ' UserDefinedToolTip is tried first. In VB, comparing a string with "" is also true
            ' when the string is Nothing, so both an empty result and a Nothing result fall back
            ' to the language string keyed "RequestGrade_ToolTip".
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestGrade")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestGrade_ToolTip", "Tick this box to ask the applicant to select an exam grade they wish to take")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' RequestPrerequisite follows the same read order and write path as RequestGrade. Only the
    ''' model member, the lookup key and the notification name differ, and all three refer to the
    ''' same field.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisite")>
    Public Property RequestPrerequisite As Boolean
        Get
            If IsDesignMode = True Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestPrerequisite
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of Boolean)("RequestPrerequisite")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)

            ' As with the other flags, no write happens without ItemModel, and PropertyModified is
            ' recorded even if ChangePropertyValue reports no change.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestPrerequisite

                If ChangePropertyValue(Of Boolean)(ItemModel.RequestPrerequisite, value, "RequestPrerequisite") = True Then
                    RaisePropertyChanged("RequestPrerequisite")
                End If

                PropertyModified(Of Boolean)("RequestPrerequisite", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestPrerequisite_Label As String
        Get
            Dim DefinedDsc As String = ""

            ' A user label replaces the default; otherwise the text is looked up under the key
            ' "RequestPrerequisite", with "Request Prerequisite" as the fallback.
            If UserGetLabelDsc("RequestPrerequisite", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestPrerequisite", "Request Prerequisite")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property RequestPrerequisite_Visible As Boolean
        Get
            ' A Hide or Show from user code overrides ViewMode entirely; with Notspecified this
            ' flag is always shown.
            Select Case UserCodeCheckVisibility("RequestPrerequisite")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestPrerequisite_ToolTip As String
        Get
            ' The tooltip uses the key "RequestPrerequisite_ToolTip"; the second argument is only
            ' the fallback text passed to GetLanguageString.
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestPrerequisite")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestPrerequisite_ToolTip", "Tick this box to ask the applicant to answer a pre-reequesite question")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Holds a Boolean, not a date value. It is stored, read and defaulted to False exactly like
    ''' the other request flags.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestPrerequisiteDate")>
    Public Property RequestPrerequisiteDate As Boolean
        Get
            If IsDesignMode = True Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestPrerequisiteDate
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of Boolean)("RequestPrerequisiteDate")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)

            ' Writing goes through ItemModel.RequestPrerequisiteDate only. Nothing is written back
            ' to the lookup view model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestPrerequisiteDate

                If ChangePropertyValue(Of Boolean)(ItemModel.RequestPrerequisiteDate, value, "RequestPrerequisiteDate") = True Then
                    RaisePropertyChanged("RequestPrerequisiteDate")
                End If

                PropertyModified(Of Boolean)("RequestPrerequisiteDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestPrerequisiteDate_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("RequestPrerequisiteDate", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property RequestPrerequisiteDate_Visible As Boolean
        Get
            ' The same three-way visibility rule applies; ViewMode never hides this flag.
            Select Case UserCodeCheckVisibility("RequestPrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestPrerequisiteDate_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestPrerequisiteDate")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestPrerequisiteDate_ToolTip", "Tick this box to ask the applicant to enter a date with their pre-requesite question reply")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' RequestSubject is a Boolean flag backed by ItemModel.RequestSubject, with the lookup key
    ''' "RequestSubject" as the second source.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestSubject")>
    Public Property RequestSubject As Boolean
        Get
            If IsDesignMode = True Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestSubject
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of Boolean)("RequestSubject")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)

            ' The captured oldValue lets PropertyModified compare against the value the model held
            ' before this assignment.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestSubject

                If ChangePropertyValue(Of Boolean)(ItemModel.RequestSubject, value, "RequestSubject") = True Then
                    RaisePropertyChanged("RequestSubject")
                End If

                PropertyModified(Of Boolean)("RequestSubject", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestSubject_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("RequestSubject", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestSubject", "Request Subject")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property RequestSubject_Visible As Boolean
        Get
            ' Visibility for RequestSubject ends in True for every ViewMode once user code returns
            ' Notspecified.
            Select Case UserCodeCheckVisibility("RequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestSubject_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestSubject")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestSubject_ToolTip", "Tick this box to ask the applicant to select an exam subject from a list")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' RequestTeacherPermission reads and writes its own model member through the same four-step
    ''' getter and three-step setter.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherPermission")>
    Public Property RequestTeacherPermission As Boolean
        Get
            If IsDesignMode = True Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestTeacherPermission
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of Boolean)("RequestTeacherPermission")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)

            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestTeacherPermission

                ' Notification goes out under "RequestTeacherPermission", matching the property
                ' name so bindings refresh.
                If ChangePropertyValue(Of Boolean)(ItemModel.RequestTeacherPermission, value, "RequestTeacherPermission") = True Then
                    RaisePropertyChanged("RequestTeacherPermission")
                End If

                PropertyModified(Of Boolean)("RequestTeacherPermission", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestTeacherPermission_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("RequestTeacherPermission", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestTeacherPermission", "Request Teacher Permission")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property RequestTeacherPermission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestTeacherPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestTeacherPermission_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestTeacherPermission")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestTeacherPermission_ToolTip", "Tick this box to ask the applicant if they have their tearchers permission to take the exam")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' A String field. MaxLength:=1000 is declared only on the attribute; the setter itself neither
    ''' checks nor trims the length.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTeacherText", MaxLength:=1000)>
    Public Property RequestTeacherText As String
        Get
            ' In design mode a readable placeholder string is returned, so a designer shows text
            ' in the bound control.
            If IsDesignMode = True Then
                Return "(RequestTeacherText Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestTeacherText
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of String)("RequestTeacherText")
            End If

            ' With no source, the getter returns Nothing rather than "". Callers comparing with ""
            ' using VB's "=" still treat that as empty.
            Return Nothing
        End Get
        Set(ByVal value As String)

            ' A Nothing assignment returns before any other step. The model is left unchanged and
            ' no PropertyModified is recorded, while an empty string still passes through and is
            ' stored.
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.RequestTeacherText

                If ChangePropertyValue(Of String)(ItemModel.RequestTeacherText, value, "RequestTeacherText") = True Then
                    RaisePropertyChanged("RequestTeacherText")
                End If

                PropertyModified(Of String)("RequestTeacherText", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestTeacherText_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("RequestTeacherText", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestTeacherText", "Request Teacher Text")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property RequestTeacherText_Visible As Boolean
        Get
            ' Visibility for this text field depends on its content in ViewMode 0.
            Select Case UserCodeCheckVisibility("RequestTeacherText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In ViewMode 0 the field is hidden when its text is empty. VB's "="
                        ' treats Nothing as "", so both Nothing and "" hide it, whereas a value of
                        ' " " (a single space) keeps it visible.
                        Case 0 : If RequestTeacherText = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestTeacherText_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestTeacherText")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestTeacherText_ToolTip", "Enter Request Teacher Text")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' RequestTimeSlot is another Boolean request flag, following the same design-mode, ItemModel,
    ''' lookup and default order.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestTimeSlot")>
    Public Property RequestTimeSlot As Boolean
        Get
            If IsDesignMode = True Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestTimeSlot
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of Boolean)("RequestTimeSlot")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)

            ' The setter has no effect until ItemModel is assigned.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestTimeSlot

                If ChangePropertyValue(Of Boolean)(ItemModel.RequestTimeSlot, value, "RequestTimeSlot") = True Then
                    RaisePropertyChanged("RequestTimeSlot")
                End If

                PropertyModified(Of Boolean)("RequestTimeSlot", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestTimeSlot_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("RequestTimeSlot", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestTimeSlot", "Request Time Slot")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property RequestTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestTimeSlot_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestTimeSlot")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestTimeSlot_ToolTip", "Tick this box to ask the applicant to select a time slot")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' RequestUnavailableDates is a Boolean flag with the same read and write flow as the other
    ''' request flags.
    ''' </summary>
    <VSEditor("tblExamSession", "RequestUnavailableDates")>
    Public Property RequestUnavailableDates As Boolean
        Get
            If IsDesignMode = True Then
                Return False
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestUnavailableDates
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of Boolean)("RequestUnavailableDates")
            End If

            Return False
        End Get
        Set(ByVal value As Boolean)

            ' Writes go to ItemModel.RequestUnavailableDates only. PropertyModified records the
            ' prior value even when nothing changed.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequestUnavailableDates

                If ChangePropertyValue(Of Boolean)(ItemModel.RequestUnavailableDates, value, "RequestUnavailableDates") = True Then
                    RaisePropertyChanged("RequestUnavailableDates")
                End If

                PropertyModified(Of Boolean)("RequestUnavailableDates", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property RequestUnavailableDates_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("RequestUnavailableDates", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("RequestUnavailableDates", "Request Unavailable Dates")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property RequestUnavailableDates_Visible As Boolean
        Get
            ' User code may force this flag shown or hidden; otherwise it is shown in every
            ' ViewMode.
            Select Case UserCodeCheckVisibility("RequestUnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property RequestUnavailableDates_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("RequestUnavailableDates")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("RequestUnavailableDates_ToolTip", "Tick this box to ask the applicant for any unavailable dates")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a Guid reference whose change also affects a dependent lookup-bound property.
    ''' </summary>
    <VSEditor("tblExamSession", "ServiceType")>
    Public Property ServiceType As System.Guid
        Get
            If IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of System.Guid)("ServiceType")
            End If

            ' Returning Nothing from a Guid property yields the default Guid structure, not a null
            ' reference.
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)

            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Guid = ItemModel.ServiceType

                ' ChangePropertyValue is called with the Guid type argument; the paired
                ' notifications below fire only when it reports a change.
                If ChangePropertyValue(Of System.Guid)(ItemModel.ServiceType, value, "ServiceType") = True Then
                    RaisePropertyChanged("ServiceType")
                    ' ServiceType_ServiceTypeLK is raised together with ServiceType, so bindings
                    ' to the dependent lookup property re-read after the Guid changes.
                    RaisePropertyChanged("ServiceType_ServiceTypeLK")
                End If

                PropertyModified(Of System.Guid)("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("ServiceType", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Visibility for ServiceType falls back to True whenever user code leaves it
            ' unspecified.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("ServiceType")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")

            Return DefinedToolTip
        End Get
    End Property


    ''' <summary>
    ''' StartDate_Formatted is a display string derived from StartDate; StartDate's setter raises
    ''' its change notification.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim DefinedFormattedString As String = ""

            ' A user-supplied formatted value wins. Otherwise StartDate is formatted with the
            ' current UI culture as two-digit day, abbreviated month name and two-digit year,
            ' separated by hyphens. For example, the ninth day of December in an English UI
            ' culture begins "09-Dec-".
            If UserGetFormattedValue("StartDate", DefinedFormattedString) = False Then
                ' The thread's CurrentUICulture, rather than CurrentCulture, supplies the month
                ' abbreviation, so the text follows the UI language setting.
                DefinedFormattedString = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If

            Return DefinedFormattedString
        End Get
    End Property

    <VSEditor("tblExamSession", "StartDate")>
    Public Property StartDate As DateTime
        Get
            If IsDesignMode = True Then
                Return "01-Jan-2000"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.StartDate
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of DateTime)("StartDate")
            End If

            ' Returning Nothing from a DateTime property gives DateTime's default value.
            ' StartDate_Visible compares against that same default.
            Return Nothing
        End Get
        Set(ByVal value As DateTime)

            If ItemModel IsNot Nothing Then
                Dim oldValue As DateTime = ItemModel.StartDate

                ' StartDate_Formatted is raised alongside StartDate because it has no change
                ' source of its own; without this, a bound formatted label would keep showing the
                ' old date.
                If ChangePropertyValue(Of DateTime)(ItemModel.StartDate, value, "StartDate") = True Then
                    RaisePropertyChanged("StartDate")
                    RaisePropertyChanged("StartDate_Formatted")
                End If

                PropertyModified(Of DateTime)("StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("StartDate", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In ViewMode 0 the field is hidden when StartDate equals Nothing, meaning
                        ' DateTime's default. That is exactly what the getter returns when neither
                        ' ItemModel nor the lookup is present, so an unloaded record hides the
                        ' date in that mode.
                        Case 0 : If StartDate = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("StartDate")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("StartDate_ToolTip", "Enter Start Date")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' Tags is a String field with MaxLength:=4000 declared on the attribute; the setter does not
    ''' enforce the limit.
    ''' </summary>
    <VSEditor("tblExamSession", "Tags", MaxLength:=4000)>
    Public Property Tags As String
        Get
            If IsDesignMode = True Then
                Return "(Tags Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.Tags
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of String)("Tags")
            End If

            Return Nothing
        End Get
        Set(ByVal value As String)

            ' A Nothing assignment is ignored entirely, so Tags cannot be cleared to Nothing
            ' through this setter, only to "".
            If value Is Nothing Then Return

            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Tags

                If ChangePropertyValue(Of String)(ItemModel.Tags, value, "Tags") = True Then
                    RaisePropertyChanged("Tags")
                End If

                PropertyModified(Of String)("Tags", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Tags_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("Tags", DefinedDsc) = False Then
                DefinedDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In ViewMode 0, Tags is hidden when it is Nothing or ""; any other
                        ' ViewMode shows it.
                        Case 0 : If Tags = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property Tags_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("Tags")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("Tags_ToolTip", "Enter Tags")

            Return DefinedToolTip
        End Get
    End Property

    ''' <summary>
    ''' VATCode mirrors ServiceType: a Guid with a paired lookup-property notification.
    ''' </summary>
    <VSEditor("tblExamSession", "VATCode")>
    Public Property VATCode As System.Guid
        Get
            If IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            End If

            If LKExamSessionViewModel IsNot Nothing Then
                Return LKExamSessionViewModel.GetValue(Of System.Guid)("VATCode")
            End If

            ' With no source, this yields the default Guid value rather than a null reference.
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)

            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Guid = ItemModel.VATCode

                If ChangePropertyValue(Of System.Guid)(ItemModel.VATCode, value, "VATCode") = True Then
                    RaisePropertyChanged("VATCode")
                    ' VATCode_VATCodeLK is raised only when the Guid actually changed, keeping the
                    ' dependent lookup display in step.
                    RaisePropertyChanged("VATCode_VATCodeLK")
                End If

                PropertyModified(Of System.Guid)("VATCode", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim DefinedDsc As String = ""

            If UserGetLabelDsc("VATCode", DefinedDsc) = False Then
                ' The default caption is the key itself, "VATCode", with no space added.
                DefinedDsc = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return DefinedDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            Dim DefinedToolTip As String = UserDefinedToolTip("VATCode")

            If DefinedToolTip = "" Then DefinedToolTip = XperiosLanguage.GetLanguageString("VATCode_ToolTip", "Enter VATCode")

            Return DefinedToolTip
        End Get
    End Property



#End Region

    ''' <summary>
    ''' AbbrvDsc resolves in this order: design placeholder, GetAbbrv, the lookup view model, then
    ''' an abbreviation of DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode = True Then Return "AB"

            ' A non-empty result from GetAbbrv is returned as is, and no other source is
            ' consulted.
            Dim Value As String = GetAbbrv()

            If Value = "" Then
                ' With no lookup view model, the abbreviation is derived from DisplayName. For a
                ' newly added record with no description, that means abbreviating "Adding New
                ' Record" through CoreFunctions.GetAbbreviation.
                If LKViewModel Is Nothing Then
                    Value = DisplayName

                    Value = CoreFunctions.GetAbbreviation(Value)

                Else
                    ' When a lookup view model exists, its AbbrvDsc is used unchanged and
                    ' DisplayName is not consulted.
                    Value = LKViewModel.AbbrvDsc
                End If
            End If

            Return Value
        End Get
    End Property

    ''' <summary>
    ''' DisplayName resolves in this order: GetDisplayName, then the lookup view model or
    ''' ExamSessionDsc, then a fixed caption for an added record.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Value As String = GetDisplayName()

            If Value = "" Then
                If LKViewModel Is Nothing Then
                    ' If() maps a Nothing description to "", so this branch never returns Nothing.
                    Value = If(Me.ExamSessionDsc Is Nothing, "", Me.ExamSessionDsc)

                    ' AndAlso short-circuits, so IsAdded is never called when ItemModel is
                    ' Nothing. The fixed caption is used only when the description is empty and
                    ' the model reports itself as added.
                    If Value = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        ' This caption is a literal and is not passed through XperiosLanguage,
                        ' unlike the field labels above.
                        Value = "Adding New Record"
                    End If

                Else
                    ' With a lookup view model present, its DisplayName is returned even if this
                    ' record has its own ExamSessionDsc.
                    Value = LKViewModel.DisplayName
                End If
            End If

            Return Value
        End Get
    End Property


#Region "Property Relationships"


    ''' <summary>
    ''' A plain get/set over _ExamSessionTimeSlotViewModelCollection. The setter raises no change
    ''' notification.
    ''' </summary>
    Public Property ExamSessionTimeSlotViewModelCollection As ExamSessionTimeSlotViewModelCollection
        Get
            Return _ExamSessionTimeSlotViewModelCollection
        End Get
        Set
            _ExamSessionTimeSlotViewModelCollection = Value
        End Set
    End Property


    Public Property CurrentExamSessionTimeSlotViewModel As ExamSessionTimeSlotViewModel
        Get
            ' The collection must be assigned before this getter is used. If it is Nothing,
            ' reading CurrentListViewModel throws a NullReferenceException.
            Return Me.ExamSessionTimeSlotViewModelCollection.CurrentListViewModel
        End Get
        Set
            ' The collection's CurrentListViewModel is changed through ChangePropertyValue with ""
            ' as the name. This property's own notification is then raised explicitly, and only
            ' when a change was reported.
            If ChangePropertyValue(Of ViewModels.ExamSessionTimeSlotViewModel)(Me.ExamSessionTimeSlotViewModelCollection.CurrentListViewModel, Value, "") = True Then
                RaisePropertyChanged("CurrentExamSessionTimeSlotViewModel")
            End If
        End Set
    End Property


    ''' <summary>
    ''' CType returns Nothing when LKViewModel is Nothing and throws InvalidCastException if
    ''' LKViewModel holds another type. Every record getter above goes through this cast on each
    ''' read.
    ''' </summary>
    Public ReadOnly Property LKExamSessionViewModel As LKExamSessionViewModel
        Get
            Return CType(LKViewModel, LKExamSessionViewModel)
        End Get
    End Property


    ''' <summary>
    ''' A private get/set over _ParentExtractViewModel with no change notification.
    ''' </summary>
    Private Property ParentExtractViewModel As ExamSessionViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set
            _ParentExtractViewModel = Value
        End Set
    End Property

#End Region

End Class
