' Exposes the fields of a diary record held in ItemModel as bindable view-model properties, each
' paired with label, tooltip and, for most fields, visibility companions, plus check-box
' properties for the optional fields. Reads fall through a fixed order: design mode first, then
' the loaded ItemModel, then a by-name lookup on LKDiaryViewModel, and finally Nothing. Every
' setter needs ItemModel, passes the new value through ChangePropertyValue, raises notifications
' only when that reports success, and then marks the model, this view model and, when attached,
' the parent collection as modified before handing the old value to PropertyModified. Labels,
' tooltips and visibility ask user hooks first and fall back to language strings or view-mode
' rules only when a hook declines.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports System.Threading
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class DiaryViewModel

#Region "Properites/Values"
#Region "SchoolID"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the SchoolID column of tblDiary. The getter and
    ''' setter below never read that attribute themselves.
    ''' </summary>
    <VSEditor("tblDiary", "SchoolID")>
    Public Property SchoolID() As Nullable(Of Guid)
        Get
            ' Design mode is checked before ItemModel, so a designer surface gets a fixed value
            ' and never touches model or lookup data.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' A null SchoolID on the model yields Nothing, so the result is the same as
                ' returning the model value directly. The branch only makes the null case
                ' explicit.
                If ItemModel.SchoolID IsNot Nothing Then
                    Return ItemModel.SchoolID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' When no ItemModel is loaded, the value comes from LKDiaryViewModel under the
                ' string key "SchoolID". Renaming the property without changing this key breaks
                ' that fallback without any compile error.
                Return Me.LKDiaryViewModel.GetValue(Of Nullable(Of Guid))("SchoolID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            ' Without an ItemModel the setter does nothing at all: no notification, no modified
            ' flag and no PropertyModified call. Values read through LKDiaryViewModel are
            ' therefore read-only from here.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' at the end receives what the field held before this write and not the new value.
                Dim Old_Value As Nullable(Of Guid) = ItemModel.SchoolID
                ' Update_Attached is set to True here, so an attached item always pushes its
                ' modified state up to ParentCollection.
                Dim Update_Attached As Boolean = True
                ' ChangePropertyValue is the only call in this setter that receives the new value.
                ' Its Boolean result decides whether change notifications are raised below.
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID")

                If Success Then
                    RaisePropertyChanged("SchoolID")
                    ' Visibility in edit mode depends on whether SchoolID is null, so
                    ' SchoolID_Visible is re-announced together with the value, along with the
                    ' SchoolIDLK lookup binding.
                    RaisePropertyChanged("SchoolID_Visible")
                    RaisePropertyChanged("SchoolID_SchoolIDLK")
                End If
                ' This runs whether or not Success is True, so even a write that
                ' ChangePropertyValue rejects or treats as unchanged still marks the model as
                ' modified.
                ItemModel.MarkAsModified()
                ' Whenever Attached is True, ParentCollection must be a
                ' DiaryViewModelCollection, or reading ParentCollection throws InvalidCastException.
                If Me.Attached Then

                    If Update_Attached Then
                        ' Setting Modified on the collection passes the item's dirty state up to
                        ' the collection that holds it.
                        ParentCollection.Modified = True
                    End If
                End If
                ' The view model's own Modified flag is set unconditionally, in the same way as
                ' the model's flag above.
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Guid))("SchoolID", Old_Value, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the display caption for SchoolID. A user hook has first say, and the language table
    ''' supplies "School ID" as the English default.
    ''' </summary>
    Public ReadOnly Property SchoolID_Label() As String
        Get
            Dim Label As String = ""

            ' UserGetLabelDsc fills Label when it returns True, and that text is used unchanged. A
            ' False result discards Label and falls back to the language string keyed "SchoolID".
            If Not UserGetLabelDsc("SchoolID", Label) Then
                Label = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If

            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Drives an optional-field check box. The box reads as checked exactly when SchoolID holds a
    ''' value.
    ''' </summary>
    Public Property SchoolID_IsChecked() As Boolean
        Get
            Return SchoolID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim PropertyExists As Boolean = (SchoolID IsNot Nothing)
            ' Only unchecking changes data, by clearing SchoolID. Checking leaves SchoolID as it
            ' was, so if it was null the getter still reports False after the notifications below.
            If Not value Then
                SchoolID = Nothing
            End If
            RaisePropertyChanged("SchoolID_IsChecked")
            RaisePropertyChanged("SchoolID_Visible")
            ' PropertyExists holds the checked state from before the change, and it is passed as
            ' the old value. Unchecking a populated field therefore reports True as the prior
            ' state.
            Me.PropertyModified(Of Boolean)("SchoolID_IsChecked", PropertyExists, True)

        End Set
    End Property
    Public ReadOnly Property SchoolID_Visible() As Boolean
        Get
            ' The user visibility hook wins outright with Hide or Show. Only Notspecified falls
            ' through to the view-mode rule.
            Select Case Me.UserCodeCheckVisibility("SchoolID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In edit mode a SchoolID with no value is hidden. Every other view mode shows
                    ' the field regardless of its value.
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            If SchoolID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            ' Reached only when the hook returns a value other than the three handled above, in
            ' which case the field is hidden.
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolID_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' A user-defined tooltip takes priority. In Visual Basic the comparison with "" is
            ' also True for Nothing, so a null result falls back to the language string too.
            ToolTip = UserDefinedToolTip("SchoolID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SchoolID_ToolTip", "Enter School ID")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "SessionNo"
    ''' <summary>
    ''' SessionNo is a non-nullable Integer, so unlike the Guid fields it has no IsChecked companion
    ''' and no null state.
    ''' </summary>
    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo() As Integer
        Get
            ' Design mode returns 1 without touching ItemModel or the lookup view model.
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SessionNo
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("SessionNo")
            Else
                ' Returning Nothing from an Integer property yields 0, so with neither ItemModel
                ' nor LKDiaryViewModel present SessionNo reads as 0.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                ' The prior Integer is stored before the write so PropertyModified can report it.
                ' For example, changing 3 to 4 reports 3.
                Dim Old_Value As Integer = ItemModel.SessionNo

                Dim Update_Attached As Boolean = True
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo")

                If Success Then
                    ' Only SessionNo itself is announced on success. No lookup or formatted
                    ' companion depends on this value.
                    RaisePropertyChanged("SessionNo")
                End If
                ' As with the other fields, the model is marked as modified even if
                ' ChangePropertyValue returned False.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                ' PropertyModified receives the field name, the Integer captured before the write,
                ' and True.
                Me.PropertyModified(Of Integer)("SessionNo", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SessionNo_Label() As String
        Get
            Dim Label As String = ""

            ' A hook-supplied label is kept when UserGetLabelDsc returns True. Otherwise the
            ' language table is asked, with "Session No" as the default text.
            If Not UserGetLabelDsc("SessionNo", Label) Then
                Label = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If

            Return Label
        End Get
    End Property
    Public ReadOnly Property SessionNo_Visible() As Boolean
        Get
            ' Hook first. Hide and Show are final, and Notspecified defers to the view mode.
            Select Case Me.UserCodeCheckVisibility("SessionNo")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' For an Integer, comparing with Nothing means comparing with 0, so in
                            ' edit mode a session number of 0 is hidden and any other number,
                            ' including negatives, is shown.
                            If SessionNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            ' Any hook result outside the three handled cases hides the field.
            Return False
        End Get
    End Property
    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' A null or empty user tooltip falls back to the language entry "SessionNo_ToolTip".
            ToolTip = UserDefinedToolTip("SessionNo")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SessionNo_ToolTip", "Enter Session No")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "StartDateTime"
    ''' <summary>
    ''' A read-only display string for StartDateTime. It depends on that value, which is why the
    ''' setter raises it alongside StartDateTime.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            Dim formattedDate As String = ""
            ' UserGetFormattedValue may supply the whole string. When it returns False, the
            ' built-in format below is used, and a null date leaves the result as an empty string.
            If Not UserGetFormattedValue("StartDateTime", formattedDate) Then
                If StartDateTime IsNot Nothing Then
                    ' Formats with the current UI culture as a two-digit day, that culture's
                    ' abbreviated month name and a two-digit year, joined by hyphens. The time of
                    ' day is not shown.
                    formattedDate = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
                End If
            End If

            Return formattedDate
        End Get
    End Property
    ''' <summary>
    ''' StartDateTime maps to the tblDiary column of the same name and is nullable, so it takes part
    ''' in the check-box pattern.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime() As Nullable(Of Date)
        Get
            ' Design mode returns a fixed date parsed from a literal, without consulting
            ' ItemModel.
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.StartDateTime IsNot Nothing Then
                    Return ItemModel.StartDateTime
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' Without an ItemModel the date is read from LKDiaryViewModel under the key
                ' "StartDateTime" as a Nullable(Of Date).
                Return Me.LKDiaryViewModel.GetValue(Of Nullable(Of Date))("StartDateTime")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Date))
            If ItemModel IsNot Nothing Then
                ' The previous date, possibly null, is kept so PropertyModified can report it
                ' after the write.
                Dim Old_Value As Nullable(Of Date) = ItemModel.StartDateTime
                Dim Update_Attached As Boolean = True
                ' The write goes through ChangePropertyValue, whose result gates the three
                ' notifications below.
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime")

                If Success Then
                    RaisePropertyChanged("StartDateTime")
                    ' The formatted text and the edit-mode visibility both derive from
                    ' StartDateTime, so they are re-announced whenever the value changes
                    ' successfully.
                    RaisePropertyChanged("StartDateTime_Formatted")
                    RaisePropertyChanged("StartDateTime_Visible")
                End If
                ' Dirty flags are set unconditionally, in the same order as the other setters:
                ' model, then collection if attached, then this view model.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Date))("StartDateTime", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label() As String
        Get
            Dim Label As String = ""

            ' Caption lookup: the hook first, then the language string keyed "StartDateTime" with
            ' "Start Date Time" as the default.
            If Not UserGetLabelDsc("StartDateTime", Label) Then
                Label = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If

            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The check box mirrors whether StartDateTime has a value.
    ''' </summary>
    Public Property StartDateTime_IsChecked() As Boolean
        Get
            Return StartDateTime IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim PropertyExists As Boolean = (StartDateTime IsNot Nothing)
            ' Unchecking clears the date. Checking always assigns today's date at midnight, even
            ' when a date was already set, so re-checking a checked box replaces any existing date
            ' and time.
            If Not value Then
                StartDateTime = Nothing
            Else
                ' Now.Date drops the time portion, so the stored value is today at 00:00 in local
                ' time.
                StartDateTime = Now.Date
            End If
            RaisePropertyChanged("StartDateTime_IsChecked")
            RaisePropertyChanged("StartDateTime_Visible")
            ' The checked state from before the assignment is passed as the old value.
            Me.PropertyModified(Of Boolean)("StartDateTime_IsChecked", PropertyExists, True)

        End Set
    End Property
    Public ReadOnly Property StartDateTime_Visible() As Boolean
        Get
            ' The hook's Hide or Show decides outright. Notspecified uses the view-mode rule
            ' below.
            Select Case Me.UserCodeCheckVisibility("StartDateTime")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' In edit mode a missing start date hides the field. Other view modes
                            ' always show it.
                            If StartDateTime Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property StartDateTime_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' The user tooltip is used unless it is empty or Nothing, in which case the language
            ' string keyed "StartDateTime_ToolTip" applies.
            ToolTip = UserDefinedToolTip("StartDateTime")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("StartDateTime_ToolTip", "Enter Start Date Time")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "Subject"
    ''' <summary>
    ''' Subject maps to tblDiary.Subject with a declared MaxLength of 250. The setter itself does
    ''' not check length.
    ''' </summary>
    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public Property Subject() As String
        Get
            ' Design mode returns a fixed literal string instead of model data.
            If IsDesignMode Then
                Return "(Subject Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Subject
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' The lookup fallback reads "Subject" from LKDiaryViewModel as a String. With no
                ' source at all the result is Nothing.
                Return Me.LKDiaryViewModel.GetValue(Of String)("Subject")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is silently ignored, so this setter cannot clear Subject to null,
            ' though an empty string is accepted and stored.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old text is captured before ChangePropertyValue so PropertyModified can
                ' report it.
                Dim Old_Value As String = ItemModel.Subject
                Dim Update_Attached As Boolean = True
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.Subject, value, "Subject")

                If Success Then
                    ' Only Subject itself is announced when the change succeeds.
                    RaisePropertyChanged("Subject")
                End If
                ' The model, the collection (if attached) and this view model are all flagged as
                ' modified even when Success is False.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                Me.PropertyModified(Of String)("Subject", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Subject_Label() As String
        Get
            Dim Label As String = ""

            ' The hook label is used if provided, otherwise the language table entry "Subject".
            If Not UserGetLabelDsc("Subject", Label) Then
                Label = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If

            Return Label
        End Get
    End Property
    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            ' Hook Hide or Show is final. Notspecified defers to the view mode.
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' In Visual Basic, comparing a String with "" is also True for
                            ' Nothing, so both a null and an empty Subject are hidden in edit
                            ' mode.
                            If Subject = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property Subject_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' A user tooltip is used when it is non-empty. Otherwise the text comes from
            ' "Subject_ToolTip" with "Enter Subject" as the default.
            ToolTip = UserDefinedToolTip("Subject")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "SubLocation"
    ''' <summary>
    ''' SubLocation maps to tblDiary.SubLocation with a declared MaxLength of 100. No length check
    ''' happens in this setter.
    ''' </summary>
    <VSEditor("tblDiary", "SubLocation", MaxLength:=100)>
    Public Property SubLocation() As String
        Get
            ' Design mode short-circuits with a fixed literal.
            If IsDesignMode Then
                Return "(SubLocation Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SubLocation
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' With no ItemModel, the value is read from LKDiaryViewModel under the key
                ' "SubLocation".
                Return Me.LKDiaryViewModel.GetValue(Of String)("SubLocation")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' As with Subject, a Nothing value is dropped, so the field can be emptied only by
            ' assigning "".
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim Old_Value As String = ItemModel.SubLocation
                Dim Update_Attached As Boolean = True
                ' ChangePropertyValue receives the new text, and its result gates the notification
                ' below.
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.SubLocation, value, "SubLocation")

                If Success Then
                    RaisePropertyChanged("SubLocation")
                End If
                ' Modified flags are set regardless of whether ChangePropertyValue reported
                ' success.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                ' The previously stored text is reported to PropertyModified as the old value.
                Me.PropertyModified(Of String)("SubLocation", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SubLocation_Label() As String
        Get
            Dim Label As String = ""

            ' The label comes from the hook if it supplies one, otherwise from the language key
            ' "SubLocation".
            If Not UserGetLabelDsc("SubLocation", Label) Then
                Label = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            End If

            Return Label
        End Get
    End Property
    Public ReadOnly Property SubLocation_Visible() As Boolean
        Get
            ' Visibility hook first, then the view-mode rule for Notspecified.
            Select Case Me.UserCodeCheckVisibility("SubLocation")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' Both Nothing and "" count as empty here, hiding the field in edit
                            ' mode.
                            If SubLocation = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property SubLocation_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' The language string "SubLocation_ToolTip" is used only when the user tooltip comes
            ' back empty or Nothing.
            ToolTip = UserDefinedToolTip("SubLocation")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SubLocation_ToolTip", "Enter Sub Location")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "TaskResult"
    ''' <summary>
    ''' TaskResult is a nullable Guid key that is selected through the TaskResult_TaskResultLK
    ''' lookup property.
    ''' </summary>
    <VSEditor("tblDiary", "TaskResult")>
    Public Property TaskResult() As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed parsed Guid without consulting ItemModel.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TaskResult IsNot Nothing Then
                    Return ItemModel.TaskResult
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' The lookup fallback reads "TaskResult" as a Nullable(Of Guid) from
                ' LKDiaryViewModel.
                Return Me.LKDiaryViewModel.GetValue(Of Nullable(Of Guid))("TaskResult")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                ' The prior key, possibly null, is saved so PropertyModified can report it.
                Dim Old_Value As Nullable(Of Guid) = ItemModel.TaskResult
                Dim Update_Attached As Boolean = True
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.TaskResult, value, "TaskResult")

                If Success Then
                    RaisePropertyChanged("TaskResult")
                    RaisePropertyChanged("TaskResult_Visible")
                    ' The lookup binding TaskResult_TaskResultLK is re-announced so a selector
                    ' bound to it follows the new key, and visibility is refreshed because it
                    ' depends on null-ness.
                    RaisePropertyChanged("TaskResult_TaskResultLK")
                End If
                ' The model is flagged as modified even when ChangePropertyValue fails.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                ' The Guid held before the write is reported as the old value.
                Me.PropertyModified(Of Nullable(Of Guid))("TaskResult", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TaskResult_Label() As String
        Get
            Dim Label As String = ""

            ' The hook label first, then the language key "TaskResult" with "Task Result" as the
            ' default.
            If Not UserGetLabelDsc("TaskResult", Label) Then
                Label = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If

            Return Label
        End Get
    End Property
    ''' <summary>
    ''' The check box reads as checked when a TaskResult key is set.
    ''' </summary>
    Public Property TaskResult_IsChecked() As Boolean
        Get
            Return TaskResult IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' The checked state is captured before any change so it can be passed to
            ' PropertyModified as the prior value.
            Dim PropertyExists As Boolean = (TaskResult IsNot Nothing)
            If Not value Then
                TaskResult = Nothing
            Else
                ' if there is available data, select the first item by default
                If Me.AvailableTaskResultLK.Count = 0 Then
                    ' With an empty lookup list the user is told to define one, and TaskResult
                    ' keeps its value. If it was null, the box reads back as unchecked after the
                    ' notifications below.
                    DisplayMessage("Select " & TaskResult_Label, "No 'Task Results' found. Please close this form and define at least one 'Task Result' in order to select this option")
                Else
                    ' A non-empty list assigns its first entry through the lookup property.
                    ' TaskResult itself is not assigned directly in this setter.
                    TaskResult_TaskResultLK = AvailableTaskResultLK.Item(0)
                    ' The lookup binding is announced explicitly after the assignment so the
                    ' selector shows the first entry.
                    RaisePropertyChanged("TaskResult_TaskResultLK")
                End If
            End If
            RaisePropertyChanged("TaskResult_IsChecked")
            RaisePropertyChanged("TaskResult_Visible")
            ' The pre-change checked state is reported as the old value, even when no lookup entry
            ' was available and nothing changed.
            Me.PropertyModified(Of Boolean)("TaskResult_IsChecked", PropertyExists, True)

        End Set
    End Property
    Public ReadOnly Property TaskResult_Visible() As Boolean
        Get
            ' The user hook may force Hide or Show. Otherwise the view mode decides.
            Select Case Me.UserCodeCheckVisibility("TaskResult")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' In edit mode an unset TaskResult is hidden. All other modes show it.
                            If TaskResult Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property TaskResult_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' The user tooltip wins unless it is empty or Nothing, in which case
            ' "TaskResult_ToolTip" from the language table is used.
            ToolTip = UserDefinedToolTip("TaskResult")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("TaskResult_ToolTip", "Enter Task Result")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "TeacherContract"
    ''' <summary>
    ''' TeacherContract is a nullable Guid key selected through TeacherContract_TeacherContractLK
    ''' and backed by the tblDiary column of the same name.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherContract")>
    Public Property TeacherContract() As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed parsed Guid and skips the model entirely.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TeacherContract IsNot Nothing Then
                    Return ItemModel.TeacherContract
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' When no ItemModel exists, the key is read from LKDiaryViewModel under
                ' "TeacherContract".
                Return Me.LKDiaryViewModel.GetValue(Of Nullable(Of Guid))("TeacherContract")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                ' The old key is kept for PropertyModified before ChangePropertyValue runs.
                Dim Old_Value As Nullable(Of Guid) = ItemModel.TeacherContract
                Dim Update_Attached As Boolean = True
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.TeacherContract, value, "TeacherContract")

                If Success Then
                    RaisePropertyChanged("TeacherContract")
                    RaisePropertyChanged("TeacherContract_Visible")
                    ' The lookup selector binding and visibility both depend on this key, so they
                    ' are refreshed with it on success.
                    RaisePropertyChanged("TeacherContract_TeacherContractLK")
                End If
                ' Dirty flags are set whether or not the value actually changed.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Guid))("TeacherContract", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherContract_Label() As String
        Get
            Dim Label As String = ""

            ' The caption comes from the user hook, or else from the language key
            ' "TeacherContract".
            If Not UserGetLabelDsc("TeacherContract", Label) Then
                Label = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If

            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Checked means a TeacherContract key is present.
    ''' </summary>
    Public Property TeacherContract_IsChecked() As Boolean
        Get
            Return TeacherContract IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim PropertyExists As Boolean = (TeacherContract IsNot Nothing)
            ' Unchecking clears the key. Checking tries to pick the first available contract
            ' instead of leaving the field empty.
            If Not value Then
                TeacherContract = Nothing
            Else
                ' if there is available data, select the first item by default
                If Me.AvailableTeacherContractLK.Count = 0 Then
                    ' No contracts are available: a message is shown and the key is left as it
                    ' was, so a previously null key keeps the box unchecked.
                    DisplayMessage("Select " & TeacherContract_Label, "No 'Teacher Contracts' found. Please close this form and define at least one 'Teacher Contract' in order to select this option")
                Else
                    ' The first entry of AvailableTeacherContractLK is assigned through the lookup
                    ' property, which is how checking the box gives the field a value.
                    TeacherContract_TeacherContractLK = AvailableTeacherContractLK.Item(0)
                    RaisePropertyChanged("TeacherContract_TeacherContractLK")
                End If
            End If
            RaisePropertyChanged("TeacherContract_IsChecked")
            RaisePropertyChanged("TeacherContract_Visible")
            ' The box's state before this call is passed as the old value.
            Me.PropertyModified(Of Boolean)("TeacherContract_IsChecked", PropertyExists, True)

        End Set
    End Property
    Public ReadOnly Property TeacherContract_Visible() As Boolean
        Get
            ' Hook Hide or Show is final. Notspecified falls back to the view mode.
            Select Case Me.UserCodeCheckVisibility("TeacherContract")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' An empty key is hidden in edit mode and shown in every other mode.
                            If TeacherContract Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherContract_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' The language fallback "TeacherContract_ToolTip" applies only when the user tooltip
            ' is empty or Nothing.
            ToolTip = UserDefinedToolTip("TeacherContract")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("TeacherContract_ToolTip", "Enter Teacher Contract")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "TeacherID"
    ''' <summary>
    ''' TeacherID is a nullable Guid key whose lookup property is named TeacherID_TeacherLK, not
    ''' after the field as in the other keys.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherID")>
    Public Property TeacherID() As Nullable(Of Guid)
        Get
            ' Design mode yields a fixed parsed Guid.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.TeacherID IsNot Nothing Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' The fallback reads "TeacherID" from LKDiaryViewModel when no ItemModel is
                ' loaded.
                Return Me.LKDiaryViewModel.GetValue(Of Nullable(Of Guid))("TeacherID")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Nullable(Of Guid))
            If ItemModel IsNot Nothing Then
                ' The previous teacher key is stored before the write for PropertyModified.
                Dim Old_Value As Nullable(Of Guid) = ItemModel.TeacherID
                Dim Update_Attached As Boolean = True
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID")

                If Success Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")
                    ' The event name here is TeacherID_TeacherLK, so a binding must use that name
                    ' to see selector updates.
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
                ' The model is marked as modified unconditionally.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                Me.PropertyModified(Of Nullable(Of Guid))("TeacherID", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label() As String
        Get
            Dim Label As String = ""

            ' The hook label is preferred, otherwise the language key "TeacherID" with "Teacher
            ' ID" as the default.
            If Not UserGetLabelDsc("TeacherID", Label) Then
                Label = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If

            Return Label
        End Get
    End Property
    ''' <summary>
    ''' Checked means a teacher key is set.
    ''' </summary>
    Public Property TeacherID_IsChecked() As Boolean
        Get
            Return TeacherID IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim PropertyExists As Boolean = (TeacherID IsNot Nothing)
            ' Unchecking clears TeacherID. Checking selects a default teacher if any are
            ' available.
            If Not value Then
                TeacherID = Nothing
            Else
                ' if there is available data, select the first item by default
                If Me.AvailableTeacherLK.Count = 0 Then
                    ' With no teachers defined the user is told so, and TeacherID is left
                    ' unchanged.
                    DisplayMessage("Select " & TeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
                Else
                    ' The first entry of AvailableTeacherLK is assigned through
                    ' TeacherID_TeacherLK.
                    TeacherID_TeacherLK = AvailableTeacherLK.Item(0)
                    RaisePropertyChanged("TeacherID_TeacherLK")
                End If
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            ' The prior checked state is reported, whether or not a teacher was actually assigned.
            Me.PropertyModified(Of Boolean)("TeacherID_IsChecked", PropertyExists, True)

        End Set
    End Property
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            ' The hook decides first. Notspecified defers to the view-mode rule.
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' In edit mode a missing teacher key hides the field.
                            If TeacherID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' The user tooltip is used when non-empty. Otherwise "TeacherID_ToolTip" is used with
            ' the default "Enter Teacher ID".
            ToolTip = UserDefinedToolTip("TeacherID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "TeachingGroup"
    ''' <summary>
    ''' TeachingGroup maps to tblDiary.TeachingGroup with a declared MaxLength of 20, which this
    ''' setter does not enforce.
    ''' </summary>
    <VSEditor("tblDiary", "TeachingGroup", MaxLength:=20)>
    Public Property TeachingGroup() As String
        Get
            ' Design mode returns a fixed literal string.
            If IsDesignMode Then
                Return "(TeachingGroup Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TeachingGroup
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                ' With no ItemModel, the group is read from LKDiaryViewModel under the key
                ' "TeachingGroup".
                Return Me.LKDiaryViewModel.GetValue(Of String)("TeachingGroup")
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored entirely, with no notification and no modified flag.
            ' Assign "" to empty the field.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim Old_Value As String = ItemModel.TeachingGroup
                Dim Update_Attached As Boolean = True
                ' ChangePropertyValue receives the new text, and its success gates the
                ' notification for TeachingGroup.
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.TeachingGroup, value, "TeachingGroup")

                If Success Then
                    RaisePropertyChanged("TeachingGroup")
                End If
                ' The model is marked as modified even when the write did not succeed.
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                ' The text held before the write is reported as the old value.
                Me.PropertyModified(Of String)("TeachingGroup", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TeachingGroup_Label() As String
        Get
            Dim Label As String = ""

            ' The caption comes from the hook, or else from the language key "TeachingGroup".
            If Not UserGetLabelDsc("TeachingGroup", Label) Then
                Label = XperiosLanguage.GetLanguageString("TeachingGroup", "Teaching Group")
            End If

            Return Label
        End Get
    End Property
    Public ReadOnly Property TeachingGroup_Visible() As Boolean
        Get
            ' Hook Hide or Show is final. Notspecified uses the view mode.
            Select Case Me.UserCodeCheckVisibility("TeachingGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case XperiosViewMode.EditMode
                            ' Null and empty strings both compare equal to "" here, so either
                            ' hides the field in edit mode.
                            If TeachingGroup = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else

                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property TeachingGroup_ToolTip() As String
        Get
            Dim ToolTip As String = ""


            ' The user tooltip is used unless it is empty or Nothing, in which case
            ' "TeachingGroup_ToolTip" applies.
            ToolTip = UserDefinedToolTip("TeachingGroup")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("TeachingGroup_ToolTip", "Enter Teaching Group")
            End If


            Return ToolTip
        End Get
    End Property
#End Region
#Region "TravelAllowance"
    ''' <summary>
    ''' TravelAllowance is a non-nullable Integer column of tblDiary. Only a label companion
    ''' accompanies it.
    ''' </summary>
    <VSEditor("tblDiary", "TravelAllowance")>
    Public Property TravelAllowance() As Integer
        Get
            ' Design mode returns 1 without consulting the model.
            If IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.TravelAllowance
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("TravelAllowance")
            Else
                ' With neither ItemModel nor LKDiaryViewModel, Nothing converts to 0 for this
                ' Integer property.
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            If ItemModel IsNot Nothing Then
                ' The prior allowance is captured before the write. For example, changing 10 to 15
                ' reports 10 to PropertyModified.
                Dim Old_Value As Integer = ItemModel.TravelAllowance
                Dim Update_Attached As Boolean = True
                ' The write passes through ChangePropertyValue, whose result gates only the
                ' notification. The modified flags below are set either way.
                Dim Success As Boolean = Me.ChangePropertyValue(ItemModel.TravelAllowance, value, "TravelAllowance")

                If Success Then
                    RaisePropertyChanged("TravelAllowance")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then

                    If Update_Attached Then
                        ParentCollection.Modified = True
                    End If
                End If
                Me.Modified = True
                Me.PropertyModified(Of Integer)("TravelAllowance", Old_Value, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TravelAllowance_Label() As String
        Get
            Dim Label As String = ""

            ' The hook label is preferred, otherwise the language key "TravelAllowance" with
            ' "Travel Allowance" as the default.
            If Not UserGetLabelDsc("TravelAllowance", Label) Then
                Label = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If

            Return Label
        End Get
    End Property
#End Region
#End Region

End Class
