' Wraps one Diary_SelectOneToOneSummaryModel row for a bound list and exposes each of its columns
' as a property. Each column also has a label, a tooltip and a visibility flag. Nullable columns
' add a checked flag, and the two date columns add a formatted string. Column getters read
' straight from ItemModel, fall back to the type's default when no model is attached, and return
' fixed placeholder values in design mode. Setters write through ChangePropertyValue and raise
' notifications for the value and its dependent properties. They then flag the model, this item
' and, when attached, the parent collection as modified, and finally report the old value through
' PropertyModified. Labels, tooltips, visibility and formatting each ask a user hook first and
' only then apply built-in defaults.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' One row of the one-to-one diary summary list. The shared state (ItemModelBase,
''' ParentListCollection, Attached, Modified, ViewMode) lives in the base class, and the properties
''' below read or write it rather than holding fields of their own.
''' </summary>
Public Class Diary_SelectOneToOneSummaryViewModel
    Inherits ListItemBaseViewModel

#Region "Model Properties"
    Public ReadOnly Property ParentCollection As Diary_SelectOneToOneSummaryViewModelCollection
        Get
            ' Casts the untyped parent reference that the constructor stores. It is Nothing in
            ' design mode, because the constructor skips storing it there, and CType throws if the
            ' base holds a collection of another type.
            Return CType(Me.ParentListCollection, Diary_SelectOneToOneSummaryViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As Diary_SelectOneToOneSummaryModel
        Get
            ' Typed view over ItemModelBase. Every column getter checks it for Nothing first, and
            ' every column setter does nothing while it is Nothing.
            Return CType(MyBase.ItemModelBase, Diary_SelectOneToOneSummaryModel)
        End Get
        Set(value As Diary_SelectOneToOneSummaryModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
#End Region

#Region " Presented Properties "
#Region " Diary_SelectOneToOneSummary.Assessment "
    <VSEditor("tblDiary", "Assessment")>
    Public Property Assessment As Guid?
        Get
            ' In design mode a fixed placeholder is returned before the model is touched, so the
            ' designer can render the field without any data.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Both a missing model and a model whose Assessment is Nothing produce Nothing, so a
            ' binding sees an empty nullable in either case.
            If ItemModel Is Nothing = False Then
                If ItemModel.Assessment Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.Assessment
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' A setter call with no model attached is silently dropped: the value is lost, no flag
            ' changes and no notification is raised.
            If ItemModel Is Nothing = False Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' can report what the column held before this call.
                Dim oldValue = ItemModel.Assessment

                ' Notifications go out only when ChangePropertyValue reports a change. Under
                ' UseDefault in Browse mode, Assessment_Visible depends on whether a value is
                ' present, so its binding is refreshed together with the value.
                If MyBase.ChangePropertyValue(ItemModel.Assessment, value, "Assessment") = True Then
                    Me.RaisePropertyChanged("Assessment")
                    Me.RaisePropertyChanged("Assessment_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
                End If

                ' The modified flags from here on are set on every call that has a model, even
                ' when the value equals the current one and no notification was raised.
                ItemModel.MarkAsModified()
                ' Only an attached item pushes the modified state up to its collection. A detached
                ' item changes its own flags only.
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Runs last, after all flags are set, so anything it triggers already sees this
                ' item and its model as modified.
                Me.PropertyModified("Assessment", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Assessment_Label As String
        Get
            Dim UserValue As String = ""
            ' UserGetLabelDsc is asked first. When it returns True, the text it placed in
            ' UserValue is used unchanged. Otherwise the language lookup runs with the column name
            ' as key and a spaced English caption as its second argument.
            Dim Result As Boolean = UserGetLabelDsc("Assessment", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("Assessment", "Assessment")
            Else
                Return UserValue
            End If
        End Get
    End Property

    Public Property Assessment_IsChecked As Boolean
        Get
            ' Checked simply means the nullable Assessment holds a value. In design mode the
            ' placeholder makes this True.
            Return Me.Assessment.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.Assessment.HasValue
            If value = False Then
                Me.Assessment = Nothing
            Else
                Me.Assessment = Nothing
            End If

            ' These notifications and the change report are raised on every call, whatever value
            ' was passed in.
            Me.RaisePropertyChanged("Assessment_IsChecked")
            Me.RaisePropertyChanged("Assessment_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
            Me.PropertyModified("Assessment_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            ' The user hook is consulted first: Hidden and Visible override any built-in rule,
            ' UseDefault falls through to it, and any other answer hides the field.
            Select Case Me.UserCodeCheckVisibility("Assessment")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under UseDefault, an empty Assessment is hidden only in Browse mode. Every
                    ' other view mode shows the field whether or not it has a value.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.Assessment Is Nothing Then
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

    Public ReadOnly Property Assessment_ToolTip As String
        Get
            Dim UserValue As String = Me.UserDefinedToolTip("Assessment")
            ' A Nothing from UserDefinedToolTip compares equal to "" in Visual Basic string
            ' comparison, so this normalises Nothing to an empty string. Any other text passes
            ' through unchanged.
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.Description "
    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public Property Description As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(Description Value)"
            If ItemModel Is Nothing = False Then
                ' With a model attached, the stored text is returned as is, including Nothing if
                ' the model holds Nothing.
                Return ItemModel.Description
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this setter can never clear Description to
            ' Nothing. An empty string is stored like any other text and marks the row modified.
            If value Is Nothing = True Then Return
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.Description

                ' Only the value itself is notified here, on a reported change. The modified flags
                ' below are still set on every call with a model.
                If MyBase.ChangePropertyValue(ItemModel.Description, value, "Description") = True Then Me.RaisePropertyChanged("Description")

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("Description", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property Description_Label As String
        Get
            Dim UserValue As String = ""
            ' Same label rule as for Assessment: the user hook's text wins, otherwise the language
            ' string keyed by the column name.
            Dim Result As Boolean = UserGetLabelDsc("Description", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("Description", "Description")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property Description_Visible As Boolean
        Get
            ' Same user-hook override and fallback as the other visibility properties.
            Select Case Me.UserCodeCheckVisibility("Description")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Visual Basic treats Nothing as equal to "", so in Browse mode both a
                        ' Nothing and an empty description hide the field. In any other mode it is
                        ' shown.
                        If Me.Description = "" Then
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
    Public ReadOnly Property Description_ToolTip As String
        Get
            ' Empty or Nothing tooltip text comes back as "", as for every other column.
            Dim UserValue As String = Me.UserDefinedToolTip("Description")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property
#End Region
#Region " Diary_SelectOneToOneSummary.Duration "
    <VSEditor("tblActivityRate", "Duration")>
    Public Property Duration As Integer
        Get
            ' Design mode returns 1 so the field shows a nonzero sample.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' With no model, Return Nothing on an Integer yields 0, which Duration_Visible then
            ' treats as empty.
            If ItemModel Is Nothing = False Then
                Return ItemModel.Duration
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.Duration

                ' The change notification depends on ChangePropertyValue. The four steps after it
                ' always run while a model is present.
                If MyBase.ChangePropertyValue(ItemModel.Duration, value, "Duration") = True Then Me.RaisePropertyChanged("Duration")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("Duration", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Duration_Label As String
        Get
            Dim UserValue As String = ""
            Dim Result As Boolean = UserGetLabelDsc("Duration", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            ' Hook answer first; only UseDefault reaches the mode-dependent rule.
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Zero counts as empty: in Browse mode a duration of 0, or a missing
                        ' model, hides the field. Other modes always show it.
                        If Me.Duration = 0 Then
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
    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim UserValue As String = Me.UserDefinedToolTip("Duration")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property
#End Region
#Region " Diary_SelectOneToOneSummary.LessonsAttendedCount "
    <VSEditor("", "LessonsAttendedCount")>
    Public Property LessonsAttendedCount As Integer?
        Get
            ' Design mode returns 1 as a sample count.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                ' A Nothing count in the model passes through as Nothing, and no model also gives
                ' Nothing.
                If ItemModel.LessonsAttendedCount Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.LessonsAttendedCount
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.LessonsAttendedCount

                ' On a reported change the visibility binding is refreshed too, because its Browse
                ' rule reads this count.
                If MyBase.ChangePropertyValue(ItemModel.LessonsAttendedCount, value, "LessonsAttendedCount") = True Then
                    Me.RaisePropertyChanged("LessonsAttendedCount")
                    Me.RaisePropertyChanged("LessonsAttendedCount_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
                End If

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old nullable value, possibly Nothing, is what gets reported as the previous
                ' state.
                Me.PropertyModified("LessonsAttendedCount", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property LessonsAttendedCount_Label As String
        Get
            Dim UserValue As String = ""
            ' The language fallback caption for this column is spaced into separate words.
            Dim Result As Boolean = UserGetLabelDsc("LessonsAttendedCount", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("LessonsAttendedCount", "Lessons Attended Count")
            Else
                Return UserValue
            End If
        End Get
    End Property

    Public Property LessonsAttendedCount_IsChecked As Boolean
        Get
            ' Checked reflects only whether the nullable count currently has a value.
            Return Me.LessonsAttendedCount.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.LessonsAttendedCount.HasValue
            Me.RaisePropertyChanged("LessonsAttendedCount_IsChecked")
            Me.RaisePropertyChanged("LessonsAttendedCount_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
            Me.PropertyModified("LessonsAttendedCount_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LessonsAttendedCount_Visible As Boolean
        Get
            ' User hook decides first, as for the other columns.
            Select Case Me.UserCodeCheckVisibility("LessonsAttendedCount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The count is nullable. Comparing Nothing with 0 yields Nothing, which If
                        ' treats as False. So in Browse mode a missing count is shown, and only an
                        ' explicit 0 is hidden: a value of 0 gives True and returns False, while
                        ' Nothing falls to the Else branch and returns True.
                        If Me.LessonsAttendedCount = 0 Then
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

    Public ReadOnly Property LessonsAttendedCount_ToolTip As String
        Get
            ' Tooltip text keyed by this column's own name, with Nothing normalised to "".
            Dim UserValue As String = Me.UserDefinedToolTip("LessonsAttendedCount")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.LessonsMissedCount "
    <VSEditor("", "LessonsMissedCount")>
    Public Property LessonsMissedCount As Integer?
        Get
            ' Design mode returns 1 as a sample count.
            If Bootstrapper.IsDesignMode = True Then Return 1
            If ItemModel Is Nothing = False Then
                ' Nothing in the model or a missing model both come back as Nothing.
                If ItemModel.LessonsMissedCount Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.LessonsMissedCount
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.LessonsMissedCount

                ' Change and visibility notifications are tied to a reported change, matching the
                ' attended count.
                If MyBase.ChangePropertyValue(ItemModel.LessonsMissedCount, value, "LessonsMissedCount") = True Then
                    Me.RaisePropertyChanged("LessonsMissedCount")
                    Me.RaisePropertyChanged("LessonsMissedCount_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
                End If

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value may be Nothing, and it is reported as is.
                Me.PropertyModified("LessonsMissedCount", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property LessonsMissedCount_Label As String
        Get
            Dim UserValue As String = ""
            Dim Result As Boolean = UserGetLabelDsc("LessonsMissedCount", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("LessonsMissedCount", "Lessons Missed Count")
            Else
                Return UserValue
            End If
        End Get
    End Property

    Public Property LessonsMissedCount_IsChecked As Boolean
        Get
            ' Checked means the nullable missed count has a value.
            Return Me.LessonsMissedCount.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.LessonsMissedCount.HasValue
            Me.RaisePropertyChanged("LessonsMissedCount_IsChecked")
            Me.RaisePropertyChanged("LessonsMissedCount_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
            Me.PropertyModified("LessonsMissedCount_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property LessonsMissedCount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LessonsMissedCount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Same nullable comparison as the attended count: in Browse mode only an
                        ' explicit 0 hides the field, and a missing value keeps it shown.
                        If Me.LessonsMissedCount = 0 Then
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

    Public ReadOnly Property LessonsMissedCount_ToolTip As String
        Get
            Dim UserValue As String = Me.UserDefinedToolTip("LessonsMissedCount")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.MadeUp "
    <VSEditor("tblDiary", "MadeUp")>
    Public Property MadeUp As Boolean
        Get
            ' Design mode shows the unchecked state.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' With no model, Return Nothing on a Boolean yields False, so a missing row reads as
            ' not made up.
            If ItemModel Is Nothing = False Then
                Return ItemModel.MadeUp
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.MadeUp

                ' Only the value is notified, because MadeUp_Visible does not depend on it.
                If MyBase.ChangePropertyValue(ItemModel.MadeUp, value, "MadeUp") = True Then Me.RaisePropertyChanged("MadeUp")

                ' The modified flags are set on every call with a model, including when the same
                ' Boolean is assigned again.
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("MadeUp", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property MadeUp_Label As String
        Get
            Dim UserValue As String = ""
            Dim Result As Boolean = UserGetLabelDsc("MadeUp", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property MadeUp_Visible As Boolean
        Get
            ' Hidden and Visible from the user hook still take precedence here.
            Select Case Me.UserCodeCheckVisibility("MadeUp")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so under UseDefault MadeUp is visible in every
                    ' view mode, whether True or False. Only the user hook can hide it.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MadeUp_ToolTip As String
        Get
            Dim UserValue As String = Me.UserDefinedToolTip("MadeUp")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.MakeUp "
    <VSEditor("tblDiary", "MakeUp")>
    Public Property MakeUp As Boolean
        Get
            ' Design mode shows the unchecked state.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' A missing model reads as False through the Boolean default.
            If ItemModel Is Nothing = False Then
                Return ItemModel.MakeUp
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.MakeUp

                ' Only the value is notified, on a reported change.
                If MyBase.ChangePropertyValue(ItemModel.MakeUp, value, "MakeUp") = True Then Me.RaisePropertyChanged("MakeUp")

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("MakeUp", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property MakeUp_Label As String
        Get
            Dim UserValue As String = ""
            Dim Result As Boolean = UserGetLabelDsc("MakeUp", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property MakeUp_Visible As Boolean
        Get
            ' The user hook can still force the field hidden or visible.
            Select Case Me.UserCodeCheckVisibility("MakeUp")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' As with MadeUp, UseDefault shows the field in every view mode and for either
                    ' value.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property MakeUp_ToolTip As String
        Get
            Dim UserValue As String = Me.UserDefinedToolTip("MakeUp")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.PayClaimProcessed "
    Public ReadOnly Property PayClaimProcessed_Formatted As String
        Get
            Dim UserValue As String = ""
            ' The user hook may supply the whole display text. When it declines, a stored date is
            ' formatted with the current UI culture as a two-digit day, an abbreviated month name
            ' and a two-digit year. A missing date leaves the empty string.
            Dim Result As Boolean = UserGetFormattedValue("PayClaimProcessed", UserValue)
            If Result = False Then
                ' The UI culture supplies the month abbreviation, so the same date reads
                ' differently under different UI languages. The time part is never shown.
                If Me.PayClaimProcessed IsNot Nothing Then UserValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PayClaimProcessed)
            End If
            Return UserValue
        End Get
    End Property

    <VSEditor("tblTeacherPayClaim", "PayClaimProcessed")>
    Public Property PayClaimProcessed As Date?
        Get
            ' Design mode returns a fixed placeholder date parsed with CDate.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' Nothing in the model, or no model at all, returns Nothing, which makes the formatted
            ' string empty.
            If ItemModel Is Nothing = False Then
                If ItemModel.PayClaimProcessed Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.PayClaimProcessed
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.PayClaimProcessed

                ' A reported change also refreshes the formatted string and the visibility, since
                ' both are computed from this date.
                If MyBase.ChangePropertyValue(ItemModel.PayClaimProcessed, value, "PayClaimProcessed") = True Then
                    Me.RaisePropertyChanged("PayClaimProcessed")
                    Me.RaisePropertyChanged("PayClaimProcessed_Formatted")
                    Me.RaisePropertyChanged("PayClaimProcessed_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
                End If

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The reported old value is the raw nullable date, not the formatted text.
                Me.PropertyModified("PayClaimProcessed", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property PayClaimProcessed_Label As String
        Get
            Dim UserValue As String = ""
            ' Label lookup follows the same user-first rule as the other columns.
            Dim Result As Boolean = UserGetLabelDsc("PayClaimProcessed", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            Else
                Return UserValue
            End If
        End Get
    End Property

    Public Property PayClaimProcessed_IsChecked As Boolean
        Get
            ' Checked mirrors whether a processed date is stored.
            Return Me.PayClaimProcessed.HasValue
        End Get
        Set(value As Boolean)
            ' The old checked state is read before the assignment below changes the date.
            Dim oldValue = Me.PayClaimProcessed.HasValue
            ' Unchecking clears the date. Checking stores today's date at midnight, dropping the
            ' time of day. Both go through the main setter, so its notifications and modified
            ' flags fire as well.
            If value = False Then
                Me.PayClaimProcessed = Nothing
            Else
                Me.PayClaimProcessed = Date.Now.Date
            End If

            ' These notifications are raised on every call. On a real change, _Visible was already
            ' raised once by the main setter.
            Me.RaisePropertyChanged("PayClaimProcessed_IsChecked")
            Me.RaisePropertyChanged("PayClaimProcessed_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
            Me.PropertyModified("PayClaimProcessed_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PayClaimProcessed_Visible As Boolean
        Get
            ' User hook first, then the mode-dependent default.
            Select Case Me.UserCodeCheckVisibility("PayClaimProcessed")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a missing processed date hides the field. Other modes
                        ' always show it.
                        If Me.PayClaimProcessed Is Nothing = True Then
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

    Public ReadOnly Property PayClaimProcessed_ToolTip As String
        Get
            ' Tooltip text keyed as written here, with Nothing normalised to "".
            Dim UserValue As String = Me.UserDefinedToolTip("PayClaimProcessed")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.PupilDiaryID "
    <VSEditor("tblDiary", "PupilDiaryID")>
    Public Property PupilDiaryID As Guid
        Get
            ' Design mode returns a fixed placeholder identifier.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Guid is a structure, so with no model Return Nothing gives the structure's default
            ' value rather than a null reference.
            If ItemModel Is Nothing = False Then
                Return ItemModel.PupilDiaryID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.PupilDiaryID

                ' Only the value is notified, because PupilDiaryID_Visible does not depend on it.
                If MyBase.ChangePropertyValue(ItemModel.PupilDiaryID, value, "PupilDiaryID") = True Then Me.RaisePropertyChanged("PupilDiaryID")

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("PupilDiaryID", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property PupilDiaryID_Label As String
        Get
            Dim UserValue As String = ""
            ' Language fallback caption for this identifier column.
            Dim Result As Boolean = UserGetLabelDsc("PupilDiaryID", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("PupilDiaryID", "Pupil Diary ID")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property PupilDiaryID_Visible As Boolean
        Get
            ' The user hook can still hide or force this field.
            Select Case Me.UserCodeCheckVisibility("PupilDiaryID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so UseDefault shows the identifier in every mode.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilDiaryID_ToolTip As String
        Get
            ' The tooltip is looked up under the key written here.
            Dim UserValue As String = Me.UserDefinedToolTip("DiaryID")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.RegisterKey "
    <VSEditor("tblDiary", "RegisterKey")>
    Public Property RegisterKey As Guid?
        Get
            ' Design mode returns a fixed placeholder identifier.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A Nothing key in the model, or no model at all, comes back as Nothing.
            If ItemModel Is Nothing = False Then
                If ItemModel.RegisterKey Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.RegisterKey
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.RegisterKey

                ' As with Assessment, the visibility binding is refreshed only on a reported
                ' change, because the Browse rule reads this key.
                If MyBase.ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") = True Then
                    Me.RaisePropertyChanged("RegisterKey")
                    Me.RaisePropertyChanged("RegisterKey_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
                End If

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The reported old value may be Nothing.
                Me.PropertyModified("RegisterKey", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim UserValue As String = ""
            ' Label text comes from the user hook when it answers, otherwise from the language
            ' lookup.
            Dim Result As Boolean = UserGetLabelDsc("RegisterKey", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("RegisterKey", "Register Key")
            Else
                Return UserValue
            End If
        End Get
    End Property

    Public Property RegisterKey_IsChecked As Boolean
        Get
            ' Checked mirrors whether a register key is stored.
            Return Me.RegisterKey.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.RegisterKey.HasValue
            If value = False Then
                Me.RegisterKey = Nothing
            Else
                Me.RegisterKey = Nothing
            End If

            ' These notifications are raised on every call, whatever value was passed.
            Me.RaisePropertyChanged("RegisterKey_IsChecked")
            Me.RaisePropertyChanged("RegisterKey_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
            Me.PropertyModified("RegisterKey_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            ' Same hook-first visibility decision as the other columns.
            Select Case Me.UserCodeCheckVisibility("RegisterKey")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a missing register key hides the field. Other modes show
                        ' it.
                        If Me.RegisterKey Is Nothing Then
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

    Public ReadOnly Property RegisterKey_ToolTip As String
        Get
            ' Nothing from the tooltip hook comes back as "".
            Dim UserValue As String = Me.UserDefinedToolTip("RegisterKey")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.SessionNo "
    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            ' Design mode returns 1 as a sample session number.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' With no model, Return Nothing on an Integer yields 0, which SessionNo_Visible treats
            ' as empty.
            If ItemModel Is Nothing = False Then
                Return ItemModel.SessionNo
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.SessionNo

                ' The notification depends on a reported change. The flags below are set on every
                ' call with a model.
                If MyBase.ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") = True Then Me.RaisePropertyChanged("SessionNo")
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("SessionNo", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim UserValue As String = ""
            ' Label lookup follows the usual user-first rule.
            Dim Result As Boolean = UserGetLabelDsc("SessionNo", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            ' The user hook overrides the built-in rule.
            Select Case Me.UserCodeCheckVisibility("SessionNo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Session number 0 counts as empty: it is hidden in Browse mode and shown
                        ' in all other modes.
                        If Me.SessionNo = 0 Then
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
    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            ' Tooltip keyed by the column name, with Nothing normalised to "".
            Dim UserValue As String = Me.UserDefinedToolTip("SessionNo")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.StartDateTime "
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim UserValue As String = ""
            ' Same formatting as the processed date. Although the column holds a date and time,
            ' only the date part appears, in the UI culture's month abbreviation.
            Dim Result As Boolean = UserGetFormattedValue("StartDateTime", UserValue)
            If Result = False Then
                ' A missing start date leaves the empty string unless the user hook supplied text.
                If Me.StartDateTime IsNot Nothing Then UserValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.StartDateTime)
            End If
            Return UserValue
        End Get
    End Property

    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As Date?
        Get
            ' Design mode returns a fixed placeholder date parsed with CDate.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' Nothing in the model or a missing model gives Nothing, and therefore an empty
            ' formatted string.
            If ItemModel Is Nothing = False Then
                If ItemModel.StartDateTime Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.StartDateTime
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.StartDateTime

                ' A reported change refreshes the formatted text and the visibility along with the
                ' value.
                If MyBase.ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") = True Then
                    Me.RaisePropertyChanged("StartDateTime")
                    Me.RaisePropertyChanged("StartDateTime_Formatted")
                    Me.RaisePropertyChanged("StartDateTime_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
                End If

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value may be Nothing and is passed on unchanged.
                Me.PropertyModified("StartDateTime", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim UserValue As String = ""
            ' Label text comes from the user hook first, then from the language fallback.
            Dim Result As Boolean = UserGetLabelDsc("StartDateTime", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            Else
                Return UserValue
            End If
        End Get
    End Property

    Public Property StartDateTime_IsChecked As Boolean
        Get
            ' Checked mirrors whether a start date is stored.
            Return Me.StartDateTime.HasValue
        End Get
        Set(value As Boolean)
            ' The old checked state is read before the assignment changes the date.
            Dim oldValue = Me.StartDateTime.HasValue
            ' Checking stores today's date with the time at midnight, replacing any stored time of
            ' day. Unchecking clears the value. Both pass through the main setter and its modified
            ' flags.
            If value = False Then
                Me.StartDateTime = Nothing
            Else
                Me.StartDateTime = Date.Now.Date
            End If

            ' These notifications are raised on every call, even when the main setter reported no
            ' change.
            Me.RaisePropertyChanged("StartDateTime_IsChecked")
            Me.RaisePropertyChanged("StartDateTime_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
            Me.PropertyModified("StartDateTime_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            ' Hook first, then the mode-dependent rule.
            Select Case Me.UserCodeCheckVisibility("StartDateTime")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a missing start date hides the field. Other modes show
                        ' it.
                        If Me.StartDateTime Is Nothing = True Then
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

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            ' Tooltip keyed by the column name, with Nothing normalised to "".
            Dim UserValue As String = Me.UserDefinedToolTip("StartDateTime")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.TaskResult "
    <VSEditor("tblDiary", "TaskResult")>
    Public Property TaskResult As Guid?
        Get
            ' Design mode returns a fixed placeholder identifier.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A Nothing result in the model, or no model, returns Nothing.
            If ItemModel Is Nothing = False Then
                If ItemModel.TaskResult Is Nothing = True Then
                    Return Nothing
                Else
                    Return ItemModel.TaskResult
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.TaskResult

                ' As with RegisterKey, visibility is refreshed only on a reported change, because
                ' its Browse rule reads this value.
                If MyBase.ChangePropertyValue(ItemModel.TaskResult, value, "TaskResult") = True Then
                    Me.RaisePropertyChanged("TaskResult")
                    Me.RaisePropertyChanged("TaskResult_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
                End If

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old nullable value is reported as is.
                Me.PropertyModified("TaskResult", oldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim UserValue As String = ""
            ' Label text comes from the user hook first, then from the language fallback.
            Dim Result As Boolean = UserGetLabelDsc("TaskResult", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            Else
                Return UserValue
            End If
        End Get
    End Property

    Public Property TaskResult_IsChecked As Boolean
        Get
            ' Checked mirrors whether a task result is stored.
            Return Me.TaskResult.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = Me.TaskResult.HasValue
            If value = False Then
                Me.TaskResult = Nothing
            Else
                Me.TaskResult = Nothing
            End If

            ' These notifications are raised on every call of this setter.
            Me.RaisePropertyChanged("TaskResult_IsChecked")
            Me.RaisePropertyChanged("TaskResult_Visible") ' ' ' //USER CODE CONTROLED VISIBILITY
            Me.PropertyModified("TaskResult_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            ' The user hook decides first, as for every other column here.
            Select Case Me.UserCodeCheckVisibility("TaskResult")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode a missing task result hides the field. Other modes show
                        ' it.
                        If Me.TaskResult Is Nothing Then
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

    Public ReadOnly Property TaskResult_ToolTip As String
        Get
            ' Nothing from the tooltip hook becomes "".
            Dim UserValue As String = Me.UserDefinedToolTip("TaskResult")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.TeacherDiaryID "
    <VSEditor("tblDiary", "TeacherDiaryID")>
    Public Property TeacherDiaryID As Guid
        Get
            ' Design mode returns a fixed placeholder identifier.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model, the Guid structure's default is returned rather than a null
            ' reference.
            If ItemModel Is Nothing = False Then
                Return ItemModel.TeacherDiaryID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.TeacherDiaryID

                ' Only the value is notified, because TeacherDiaryID_Visible does not depend on
                ' it.
                If MyBase.ChangePropertyValue(ItemModel.TeacherDiaryID, value, "TeacherDiaryID") = True Then Me.RaisePropertyChanged("TeacherDiaryID")

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("TeacherDiaryID", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property TeacherDiaryID_Label As String
        Get
            Dim UserValue As String = ""
            ' Language fallback caption for this identifier column.
            Dim Result As Boolean = UserGetLabelDsc("TeacherDiaryID", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("TeacherDiaryID", "Teacher Diary ID")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherDiaryID_Visible As Boolean
        Get
            ' The user hook can still hide or force this field.
            Select Case Me.UserCodeCheckVisibility("TeacherDiaryID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so UseDefault shows the field in every view mode.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherDiaryID_ToolTip As String
        Get
            ' The tooltip is looked up under the key written here.
            Dim UserValue As String = Me.UserDefinedToolTip("DiaryID")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region
#Region " Diary_SelectOneToOneSummary.Owner "
    <VSEditor("tblDiary", "TeacherID")>
    Public Property TeacherID As Guid
        Get
            ' Design mode returns a fixed placeholder identifier.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model, the Guid default is returned.
            If ItemModel Is Nothing = False Then
                Return ItemModel.TeacherID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing = False Then
                Dim oldValue = ItemModel.TeacherID

                ' Only the value is notified, on a reported change. The flags below run on every
                ' call with a model.
                If MyBase.ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") = True Then Me.RaisePropertyChanged("TeacherID")

                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True

                Me.PropertyModified("TeacherID", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim UserValue As String = ""
            ' Label text comes from the user hook first, then from the language fallback.
            Dim Result As Boolean = UserGetLabelDsc("TeacherID", UserValue)
            If Result = False Then
                Return XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            Else
                Return UserValue
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            ' Hook answer first, then the default rule.
            Select Case Me.UserCodeCheckVisibility("TeacherID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so UseDefault always shows the teacher
                    ' identifier.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            ' The tooltip is looked up under the key written here.
            Dim UserValue As String = Me.UserDefinedToolTip("Owner")
            If UserValue = "" Then
                Return ""
            Else
                Return UserValue
            End If
        End Get
    End Property

#End Region

#End Region

#Region "Parent Properties"

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when no parent collection is stored, as in design mode, where the
            ' constructor does not store one. Otherwise it asks the collection for its own parent.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Same one-level walk to the collection's parent, with Nothing when there is no
            ' collection.
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region


#Region " New Methods "



    ''' <summary>
    ''' The parent reference and the attached state are stored only outside design mode. With Attach
    ''' True, the item also adds itself to the collection's VmList, so a caller passing True needs
    ''' no separate add.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectOneToOneSummaryViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            ' The parent must be stored before the add below, because ParentCollection reads it
            ' back through ParentListCollection.
            Me.ParentListCollection = ParentCollection
            ' A detached item (Attach False) keeps its parent reference but is not listed in
            ' VmList, and its setters never set the collection's Modified flag.
            Me.Attached = Attach
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set and InitialiseViewModel called in design mode as well as at run time.
        ' They are the only construction steps that run in design mode.
        Me.ItemTypeDsc = "Diary_SelectOneToOneSummarys"
        Me.InitialiseViewModel()

    End Sub


#End Region


End Class
