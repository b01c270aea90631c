' Presents one exam session time slot record to a bound UI. Each field getter reads from the
' loaded item model, falls back to the slot lookup view model by column name, and otherwise
' returns the type default. Each setter writes only into the item model and flags the model, the
' parent collection and this item as modified. The read-only applicant columns are copied from an
' applicant lookup, and each comes with label, tooltip, formatted and visibility properties driven
' by user-code hooks and the view mode. GetItemAsync loads the model through the proxy and clears
' Modified. SaveDataAsync runs the before hook, the proxy update, the after hook and a lookup sync
' in that order, stopping at the first failure.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports System.Threading

Partial Public Class ExamSessionTimeSlotViewModel
    Inherits ListModifyItemBaseViewModel

    Private m_ExamSessionApplicant_ExamSessionApplicantLK As LKExamSessionApplicantViewModel
    Private m_SlotTime_Hrs As Integer
    Private m_SlotTime_Mins As Integer

#Region "User Code"

    ''' <summary>
    ''' Hour part of SlotTime, for a separate hour editor. It has no storage of its own and always
    ''' reads SlotTime.Hour, so it changes whenever SlotTime changes. The setter keeps the current
    ''' date and minute. For example, with SlotTime at 09:30, setting 14 calls SetDateTime(14, 30),
    ''' and SlotTime becomes 14:30 on the same day.
    ''' </summary>
    Public Property SlotTime_Hrs As Integer
        Get
            Return SlotTime.Hour
        End Get
        Set(value As Integer)
            ' SlotTime is rebuilt only when ChangePropertyValue reports a change. The empty name
            ' argument gives ChangePropertyValue no property name here, so SlotTime_Hrs is raised
            ' by name on the line after the rebuild.
            If ChangePropertyValue(SlotTime.Hour, value, "") Then
                ' The current minute is read back from SlotTime, so seconds become 0 and any
                ' milliseconds are dropped. An hour outside 0 to 23 makes the DateTime constructor
                ' in SetDateTime throw ArgumentOutOfRangeException before SlotTime is assigned, so
                ' the old value stays in place.
                SetDateTime(value, SlotTime_Mins)
                RaisePropertyChanged(NameOf(SlotTime_Hrs))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Minute part of SlotTime, read straight from SlotTime.Minute. Setting 45 on a SlotTime of
    ''' 09:30 calls SetDateTime(9, 45), which gives 09:45 on the same date. A value outside 0 to 59
    ''' throws from the DateTime constructor and leaves SlotTime unchanged.
    ''' </summary>
    Public Property SlotTime_Mins As Integer
        Get
            Return SlotTime.Minute
        End Get
        Set(value As Integer)
            If ChangePropertyValue(SlotTime.Minute, value, "") Then
                ' The hour passed on is the current one, read through SlotTime_Hrs, so only the
                ' minute moves.
                SetDateTime(SlotTime_Hrs, value)
                RaisePropertyChanged(NameOf(SlotTime_Mins))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Date and time text of SlotTime, formatted with the current UI culture. A user-code override
    ''' for the key "SlotTime" wins. SlotTime_Formatted and Time_Formatted use that same key, so one
    ''' override replaces all three texts. For the design-time value in an English UI culture, the
    ''' result is 01-Jan-00 00:00.
    ''' </summary>
    Public ReadOnly Property SlotTime_TimeFormatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("SlotTime", DefaultReturn) Then Return DefaultReturn
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy HH:mm}", Me.SlotTime)
        End Get
    End Property

    ''' <summary>
    ''' Time-only text of SlotTime. The format string has a space before HH, so the result starts
    ''' with a space, for example " 09:30" for half past nine. Any surrounding layout gets that
    ''' leading space as part of the text.
    ''' </summary>
    Public ReadOnly Property Time_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("SlotTime", DefaultReturn) Then Return DefaultReturn
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0: HH:mm}", Me.SlotTime)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds SlotTime from its own date plus the given hour and minute. The time-only texts
    ''' are notified here as well as by the SlotTime setter.
    ''' </summary>
    Private Sub SetDateTime(Hour As Integer, Minutes As Integer)

        ' The year, month and day come from the current SlotTime. That value comes from the item
        ' model, or from the lookup when there is no model, or is Date.MinValue when neither
        ' exists. The new value has seconds set to 0 and DateTimeKind.Unspecified.
        Dim newDateTime As New DateTime(SlotTime.Year, SlotTime.Month, SlotTime.Day, Hour, Minutes, 0)
        ' The assignment goes through the SlotTime setter, which writes the item model and marks
        ' it modified. When there is no item model the setter does nothing, so the hour or minute
        ' edit is not kept anywhere.
        Me.SlotTime = newDateTime
        ' This raise runs on every call, including when the setter found the value unchanged and
        ' raised nothing itself.
        RaisePropertyChanged(NameOf(Me.SlotTime))
        ' This and the next text depend on the time part, so they are raised here after the
        ' assignment.
        RaisePropertyChanged(NameOf(Me.SlotTime_TimeFormatted))
        RaisePropertyChanged(NameOf(Me.Time_Formatted))

    End Sub
#End Region

#Region "Generated Code"

#Region "Properties"

    ''' <summary>
    ''' Typed view of the base ParentListCollection. The implicit narrowing conversion holds only if
    ''' the stored collection is an ExamSessionTimeSlotViewModelCollection or Nothing; any other
    ''' collection type throws an InvalidCastException here.
    ''' </summary>
    Public ReadOnly Property ParentCollection As ExamSessionTimeSlotViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed access to ItemModelBase. When this is Nothing, every field getter reads from the
    ''' lookup view model and every field setter does nothing. Assigning a model therefore changes
    ''' both where values are read from and whether edits are kept.
    ''' </summary>
    Public Property ItemModel As ExamSessionTimeSlotModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As ExamSessionTimeSlotModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ' Fields
#Region "AllocatedSpaces"

    ''' <summary>
    ''' The getter checks its sources in this order: design mode, then the item model, then the
    ''' lookup value under the column name "AllocatedSpaces", then Nothing, which for a Byte is 0.
    ''' The lookup key is a plain string, so a mismatch with the lookup's column name is not caught
    ''' at compile time.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "AllocatedSpaces")>
    Public Property AllocatedSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AllocatedSpaces
            ElseIf Me.LKExamSessionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKExamSessionTimeSlotViewModel.GetValue(Of Byte)("AllocatedSpaces")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            Dim oldValue As Byte
            ' With only a lookup present, the whole setter is skipped and the assigned value is
            ' discarded. With a model, MarkAsModified, the Modified flags and PropertyModified run
            ' on every assignment. This happens even when ChangePropertyValue finds the value
            ' equal and the change event is not raised.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is read before ChangePropertyValue, so PropertyModified receives
                ' the value as it was. For example, when 3 is changed to 5, PropertyModified gets
                ' 3.
                oldValue = Me.ItemModel.AllocatedSpaces
                If Me.ChangePropertyValue(Me.ItemModel.AllocatedSpaces, value, NameOf(Me.AllocatedSpaces)) Then RaisePropertyChanged(NameOf(Me.AllocatedSpaces))
                Me.ItemModel.MarkAsModified()
                ' Only attached items flag the parent collection. The direct dereference assumes
                ' that an attached item always has a collection. The constructor guarantees this
                ' only by adding the item to VmList when it is attached.
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.AllocatedSpaces), oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label uses the user-code text for "AllocatedSpaces" when the hook returns True.
    ''' Otherwise it uses the language string for the same key, with "Allocated Spaces" as the
    ''' fallback text.
    ''' </summary>
    Public ReadOnly Property AllocatedSpaces_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("AllocatedSpaces", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided by the user-code hook first. Hide gives False and Show gives True. Any
    ''' value outside the three named members gives False. Notspecified gives True in every view
    ''' mode for this field, because the inner Select has no cases.
    ''' </summary>
    Public ReadOnly Property AllocatedSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip is used when it is not empty. Nothing also counts as empty, because
    ''' Visual Basic treats Nothing = "" as True. In that case the language string
    ''' "AllocatedSpaces_ToolTip" is used, with "Enter Allocated Spaces" as the fallback.
    ''' </summary>
    Public ReadOnly Property AllocatedSpaces_ToolTip As String
        Get
            Dim DefaultReturn As String = Me.UserDefinedToolTip("AllocatedSpaces")
            If DefaultReturn = "" Then
                Return XperiosLanguage.GetLanguageString("AllocatedSpaces_ToolTip", "Enter Allocated Spaces")
            Else
                Return DefaultReturn
            End If
        End Get
    End Property

#End Region

#Region "AvailableSpaces"

    ''' <summary>
    ''' Same read order and write path as AllocatedSpaces. This class applies no rule linking the
    ''' two counts: setting one never raises a change for the other, and neither is checked against
    ''' the other.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "AvailableSpaces")>
    Public Property AvailableSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.AvailableSpaces
            ElseIf Me.LKExamSessionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKExamSessionTimeSlotViewModel.GetValue(Of Byte)("AvailableSpaces")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte)
            ' Byte limits the value to 0 to 255. Assigning an Integer such as 256 fails with
            ' OverflowException in the implicit conversion, before this setter runs.
            Dim oldValue As Byte
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.AvailableSpaces
                If Me.ChangePropertyValue(Me.ItemModel.AvailableSpaces, value, NameOf(Me.AvailableSpaces)) Then RaisePropertyChanged(NameOf(Me.AvailableSpaces))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.AvailableSpaces), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableSpaces_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("AvailableSpaces", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_ToolTip As String
        Get
            Dim DefaultReturn As String = Me.UserDefinedToolTip("AvailableSpaces")
            If DefaultReturn = "" Then
                Return XperiosLanguage.GetLanguageString("AvailableSpaces_ToolTip", "Enter Available Spaces")
            Else
                Return DefaultReturn
            End If
        End Get
    End Property

#End Region

#Region "Duration"

    ''' <summary>
    ''' Integer field with the same read order. Design mode shows 1, and a slot with neither a model
    ''' nor a lookup reads 0.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "Duration")>
    Public Property Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Duration
            ElseIf Me.LKExamSessionTimeSlotViewModel IsNot Nothing Then
                ' The lookup is asked for an Integer under the key "Duration". Unlike the nullable
                ' columns, there is no Nothing here, only the type default.
                Return Me.LKExamSessionTimeSlotViewModel.GetValue(Of Integer)("Duration")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            Dim oldValue As Integer
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.Duration
                If Me.ChangePropertyValue(Me.ItemModel.Duration, value, NameOf(Me.Duration)) Then RaisePropertyChanged(NameOf(Me.Duration))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.Duration), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("Duration", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    ''' <summary>
    ''' Unlike AllocatedSpaces, this visibility looks at the view mode when the hook returns
    ''' Notspecified. In Details mode, Duration = Nothing compares against 0, so a duration of 0 is
    ''' hidden and 30 is shown. Every other view mode shows the field whatever its value.
    ''' </summary>
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If Duration = Nothing Then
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

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim DefaultReturn As String = Me.UserDefinedToolTip("Duration")
            If DefaultReturn = "" Then
                Return XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            Else
                Return DefaultReturn
            End If
        End Get
    End Property

#End Region

#Region "ExamSession"

    ''' <summary>
    ''' Non-nullable key of the owning session. A slot with neither a model nor a lookup reads the
    ''' Guid default through the final Return Nothing.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "ExamSession")>
    Public Property ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExamSession
            ElseIf Me.LKExamSessionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKExamSessionTimeSlotViewModel.GetValue(Of Guid)("ExamSession")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.ExamSession
                ' On a real change, the key and the literal name "ExamSession_ExamSessionLK" are
                ' both raised, so anything bound to that name re-reads after the key moves. The
                ' literal bypasses NameOf, so renaming that member would not update this string.
                If Me.ChangePropertyValue(Me.ItemModel.ExamSession, value, NameOf(Me.ExamSession)) Then
                    RaisePropertyChanged(NameOf(Me.ExamSession))
                    RaisePropertyChanged("ExamSession_ExamSessionLK")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.ExamSession), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSession", DefaultReturn) Then Return DefaultReturn
            ' The language key "ExamSession" is also used by the ExamSessionApplicant_ExamSession
            ' label, so one translation serves both labels.
            Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
        End Get
    End Property

    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSession_ToolTip As String
        Get
            Dim DefaultReturn As String = Me.UserDefinedToolTip("ExamSession")
            If DefaultReturn = "" Then
                Return XperiosLanguage.GetLanguageString("ExamSession_ToolTip", "Enter Exam Session")
            Else
                Return DefaultReturn
            End If
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant"

    ''' <summary>
    ''' Optional applicant key, where Nothing means no applicant is set on the slot. Both branches
    ''' of the HasValue test yield the model's value, and Nothing when it has none. In design mode a
    ''' value is returned, so ExamSessionApplicant_IsChecked reads True in the designer.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "ExamSessionApplicant")>
    Public Property ExamSessionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.ExamSessionApplicant.HasValue Then
                    Return Me.ItemModel.ExamSessionApplicant
                Else
                    Return Nothing
                End If
            ElseIf Me.LKExamSessionTimeSlotViewModel IsNot Nothing Then
                ' Read as Guid? so that a NULL lookup column stays Nothing and does not become a
                ' Guid default.
                Return Me.LKExamSessionTimeSlotViewModel.GetValue(Of Guid?)("ExamSessionApplicant")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            Dim oldValue As Guid?
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.ExamSessionApplicant
                ' These notifications fire only when the key changes, including changes to
                ' and from Nothing.
                If Me.ChangePropertyValue(Me.ItemModel.ExamSessionApplicant, value, NameOf(Me.ExamSessionApplicant)) Then
                    RaisePropertyChanged(NameOf(Me.ExamSessionApplicant))
                    ' IsChecked and Visible are both computed from this key, so they are raised
                    ' with it. Visible depends on the key only in Details view mode.
                    RaisePropertyChanged(NameOf(Me.ExamSessionApplicant_IsChecked))
                    RaisePropertyChanged(NameOf(Me.ExamSessionApplicant_Visible))
                    ' Only the lookup property is raised. The individual ExamSessionApplicant_
                    ' column properties, which read through it, are not raised here.
                    RaisePropertyChanged(NameOf(Me.ExamSessionApplicant_ExamSessionApplicantLK))
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.ExamSessionApplicant), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSessionApplicant_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether an applicant key is set. Unchecking clears the key through the
    ''' ExamSessionApplicant setter. Checking does not create a key, so on a slot with no applicant,
    ''' setting True reads back False until a key is assigned.
    ''' </summary>
    Public Property ExamSessionApplicant_IsChecked As Boolean
        Get
            Return ExamSessionApplicant.HasValue
        End Get
        Set(value As Boolean)

            ' The previous state is captured before any clearing, so PropertyModified gets it. The
            ' raises and the PropertyModified call run even when the value is True and nothing
            ' changed.
            Dim oldValue As Boolean = ExamSessionApplicant.HasValue
            ' Clearing goes through the key setter, which needs an item model. With only a lookup
            ' present, the key stays set and the box reads back as checked.
            If value = False Then ExamSessionApplicant = Nothing
            RaisePropertyChanged(NameOf(Me.ExamSessionApplicant_IsChecked))
            RaisePropertyChanged(NameOf(Me.ExamSessionApplicant_Visible))
            PropertyModified(NameOf(Me.ExamSessionApplicant_IsChecked), oldValue, True)

        End Set

    End Property

    Public ReadOnly Property ExamSessionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' Guid? Is Nothing tests HasValue. In Details mode, with no user-code
                            ' decision, a slot without an applicant hides the field, and one with
                            ' an applicant shows it.
                            If ExamSessionApplicant Is Nothing Then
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

    Public ReadOnly Property ExamSessionApplicant_ToolTip As String
        Get
            Dim DefaultReturn As String = Me.UserDefinedToolTip("ExamSessionApplicant")
            If DefaultReturn = "" Then
                Return XperiosLanguage.GetLanguageString("ExamSessionApplicant_ToolTip", "Enter Exam Session Applicant")
            Else
                Return DefaultReturn
            End If
        End Get
    End Property

#End Region

#Region "ExamSessionTimeSlot"

    ''' <summary>
    ''' Primary key of this slot. The lookup fallback reads the column "ID", not the property name.
    ''' This gives a lookup-only item a key, which GetItemAsync() then uses to fetch its model.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "ExamSessionTimeSlot")>
    Public Property ExamSessionTimeSlot As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.ExamSessionTimeSlot
            ElseIf Me.LKExamSessionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKExamSessionTimeSlotViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            Dim oldValue As Guid
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.ExamSessionTimeSlot
                ' Changing the key is handled like any other field: the model is marked modified
                ' and PropertyModified records the old key.
                If Me.ChangePropertyValue(Me.ItemModel.ExamSessionTimeSlot, value, NameOf(Me.ExamSessionTimeSlot)) Then RaisePropertyChanged(NameOf(Me.ExamSessionTimeSlot))
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.ExamSessionTimeSlot), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionTimeSlot", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ExamSessionTimeSlot", "Exam Session Time Slot")
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_ToolTip As String
        Get
            Dim DefaultReturn As String = Me.UserDefinedToolTip("ExamSessionTimeSlot")
            If DefaultReturn = "" Then
                Return XperiosLanguage.GetLanguageString("ExamSessionTimeSlot_ToolTip", "Enter Exam Session Time Slot")
            Else
                Return DefaultReturn
            End If
        End Get
    End Property

#End Region

#Region "SlotTime"

    ''' <summary>
    ''' Date-only text in dd-MMM-yy format. Month names follow the UI culture, so the same slot
    ''' shows different text for users with different languages. The design-time value gives
    ''' 01-Jan-00 in an English UI culture.
    ''' </summary>
    Public ReadOnly Property SlotTime_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("SlotTime", DefaultReturn) Then Return DefaultReturn
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.SlotTime)
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a string literal, which Visual Basic converts implicitly to Date. With
    ''' neither a model nor a lookup, the getter returns Date.MinValue, and SetDateTime would then
    ''' use that date as the date part when an hour or minute is set.
    ''' </summary>
    <VSEditor("tblExamSessionTimeSlot", "SlotTime")>
    Public Property SlotTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.SlotTime
            ElseIf Me.LKExamSessionTimeSlotViewModel IsNot Nothing Then
                Return Me.LKExamSessionTimeSlotViewModel.GetValue(Of Date)("SlotTime")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            Dim oldValue As Date
            If Me.ItemModel IsNot Nothing Then
                oldValue = Me.ItemModel.SlotTime
                If Me.ChangePropertyValue(Me.ItemModel.SlotTime, value, NameOf(Me.SlotTime)) Then
                    RaisePropertyChanged(NameOf(Me.SlotTime))
                    ' The date text, the time texts and the hour and minute parts all derive
                    ' from SlotTime, so they are raised together with it.
                    RaisePropertyChanged(NameOf(Me.SlotTime_Formatted))
                    RaisePropertyChanged(NameOf(Me.SlotTime_TimeFormatted))
                    RaisePropertyChanged(NameOf(Me.Time_Formatted))
                    RaisePropertyChanged(NameOf(Me.SlotTime_Hrs))
                    RaisePropertyChanged(NameOf(Me.SlotTime_Mins))
                End If
                ' As with the other fields, the modified flags are set on every assignment with a
                ' model. An hour or minute edit that produces the same SlotTime therefore still
                ' marks the item and its collection as modified.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then Me.ParentCollection.Modified = True
                Modified = True
                PropertyModified(NameOf(Me.SlotTime), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SlotTime_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("SlotTime", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
        End Get
    End Property

    Public ReadOnly Property SlotTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' SlotTime = Nothing compares against Date.MinValue. In Details mode,
                            ' a slot with neither a model nor a lookup gets Date.MinValue from its
                            ' getter and is hidden.
                            If SlotTime = Nothing Then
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

    Public ReadOnly Property SlotTime_ToolTip As String
        Get
            Dim DefaultReturn As String = Me.UserDefinedToolTip("SlotTime")
            If DefaultReturn = "" Then
                Return XperiosLanguage.GetLanguageString("SlotTime_ToolTip", "Enter Slot Time")
            Else
                Return DefaultReturn
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Typed view of the base LKViewModel. It is Nothing unless a lookup was passed to the
    ''' constructor or InitLookupViewModel assigned one. Field getters consult it only when
    ''' ItemModel is Nothing.
    ''' </summary>
    Public ReadOnly Property LKExamSessionTimeSlotViewModel As LKExamSessionTimeSlotViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the root of the parent collection. A standalone item returns Nothing instead of
    ''' throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' ItemModel may be Nothing when only a lookup row is known. The item then reads through
    ''' LKViewModel until GetItemAsync loads a model. Attach set to True needs a non-null
    ''' ParentCollection, because VmList is dereferenced without a null check.
    ''' </summary>
    Public Sub New(ParentCollection As ExamSessionTimeSlotViewModelCollection, Attach As Boolean, ItemModel As Core.IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)

        Me.ParentListCollection = ParentCollection
        ' The ?. operator gives a standalone item, one with no collection, a Nothing parent view
        ' model instead of throwing.
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' The item is added to VmList before InitialiseViewModel, so it is already in the list
        ' while initialisation runs.
        If Attach Then Me.ParentCollection.VmList.Add(Me)
        ItemTypeDsc = "ExamSessionTimeSlots"
        ' Runs last, after every field including ItemTypeDsc is assigned, so anything it reads
        ' sees the final constructor state.
        InitialiseViewModel()

    End Sub

    Protected Overrides Sub InitLookupViewModel()

        ' Replaces LKViewModel with a lookup built around a freshly constructed model.
        ' Lookup-based getters then read from this new model instead of taking their Nothing
        ' branch.
        Dim newLKVM = New LKExamSessionTimeSlotViewModel With {.LKExamSessionTimeSlotModel = New LKExamSessionTimeSlotModel()}
        LKViewModel = newLKVM

    End Sub

#Region "Foreign Keys"

#Region "ExamSessionApplicant"

#Region "ExamSessionApplicant_ExamSession"

    ''' <summary>
    ''' Applicant fields from here on are read-only copies from the applicant lookup. The ?.
    ''' gives Nothing when no lookup is present, and that is replaced with the Guid default for
    ''' this non-nullable return.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSession")>
    Public ReadOnly Property ExamSessionApplicant_ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.ExamSession, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSession_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ExamSession", DefaultReturn) Then Return DefaultReturn
            ' The label is keyed by the combined name for the user-code hook, but the language
            ' lookup uses the bare column key "ExamSession".
            Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_PupilID"

    <VSEditor("tblExamSessionApplicant", "PupilID")>
    Public ReadOnly Property ExamSessionApplicant_PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable columns pass Nothing straight through from ?., so a missing lookup and a
            ' NULL column both read as Nothing. In Details mode both hide the field.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PupilID_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_PupilID", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PupilID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' With no user-code decision, this nullable key hides in Details mode
                            ' only. List and other view modes show it even when it is empty.
                            If ExamSessionApplicant_PupilID Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Debtor"

    <VSEditor("tblExamSessionApplicant", "Debtor")>
    Public ReadOnly Property ExamSessionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' There is no setter: this value changes only when the lookup behind
            ' ExamSessionApplicant_ExamSessionApplicantLK changes, not by assignment on this item.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Debtor_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Debtor", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Debtor_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Debtor Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Booker"

    <VSEditor("tblExamSessionApplicant", "Booker")>
    Public ReadOnly Property ExamSessionApplicant_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Booker
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Booker_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Booker", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Booker", "Booker")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Booker_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Booker Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_InvoiceTransID"

    <VSEditor("tblExamSessionApplicant", "InvoiceTransID")>
    Public ReadOnly Property ExamSessionApplicant_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_InvoiceTransID_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_InvoiceTransID", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_InvoiceTransID Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Status"

    ''' <summary>
    ''' One-character status code from the applicant lookup. The design-time value is "A", so the
    ''' designer shows the Active text.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property ExamSessionApplicant_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Status
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Status_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_Status", DefaultReturn) Then Return DefaultReturn
            ' A Nothing status returns "" before the Select, so no comparison is made against
            ' Nothing.
            If ExamSessionApplicant_Status Is Nothing Then Return ""
            ' The codes map to fixed English texts that are not passed through XperiosLanguage, so
            ' these texts do not change with the user language. Under the default binary
            ' comparison, lower-case "a" matches no case.
            Select Case ExamSessionApplicant_Status
                Case "A" : Return "Active"
                Case "C" : Return "Cancelled"
                Case "M" : Return "Modification Requested"
                Case "R" : Return "Requested Cancellation"
            End Select
            ' Any code other than A, C, M or R ends here, including "" and unknown letters, and
            ' yields an empty text.
            Return ""
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Status_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Status", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Status_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' In Details mode, both "" and Nothing hide the status, since Visual
                            ' Basic treats Nothing as equal to "".
                            If ExamSessionApplicant_Status = "" Then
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
    ''' Visibility for the Active status choice alone, keyed by ExamSessionApplicant_Status_Active.
    ''' The four status choice properties never consult the view mode, so Notspecified always shows
    ''' them.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Status_Active_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key joins the words of the status text without spaces, for example
    ''' ModificationRequested for "Modification Requested".
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_ApplicationDateTime"

    <VSEditor("tblExamSessionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' A Nothing Date? from ?. is replaced with DateTime.MinValue.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.ApplicationDateTime, Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Formats only the date part. This property has no Nothing check, so a missing lookup formats
    ''' Date.MinValue, which gives 01-Jan-01 in an English UI culture.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_ApplicationDateTime", DefaultReturn) Then Return DefaultReturn
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSessionApplicant_ApplicationDateTime)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ApplicationDateTime", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' Date.MinValue from a missing lookup equals Nothing, so in Details
                            ' mode the field is hidden in that case.
                            If ExamSessionApplicant_ApplicationDateTime = Nothing Then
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

#End Region

#Region "ExamSessionApplicant_ApplicationRef"

    ''' <summary>
    ''' The attribute records a maximum length of 20. The property is read-only here, so no length
    ''' is applied in this class.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property ExamSessionApplicant_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicationRef_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ApplicationRef", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ApplicationRef = "" Then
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

#End Region

#Region "ExamSessionApplicant_DiscountCodeID"

    <VSEditor("tblExamSessionApplicant", "DiscountCodeID")>
    Public ReadOnly Property ExamSessionApplicant_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable key copied as is. A NULL discount code and a missing lookup are
            ' indistinguishable here.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.DiscountCodeID
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_DiscountCodeID_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_DiscountCodeID", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_DiscountCodeID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_DiscountCodeID Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Bursary1"

    <VSEditor("tblExamSessionApplicant", "Bursary1")>
    Public ReadOnly Property ExamSessionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' First of two parallel bursary keys. Each has its own amount property below, and
            ' nothing here relates a key to its amount.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary1_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Bursary1", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Bursary1 Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Bursary2"

    <VSEditor("tblExamSessionApplicant", "Bursary2")>
    Public ReadOnly Property ExamSessionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary2_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Bursary2", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Bursary2 Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Bursary1Amt"

    <VSEditor("tblExamSessionApplicant", "Bursary1Amt")>
    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from ?. is replaced with 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.Bursary1Amt, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Currency text through "{0:c}" with no format provider, so String.Format uses the current
    ''' culture, not the UI culture used by the date texts. In en-GB, 12.5 gives £12.50.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_Bursary1Amt", DefaultReturn) Then Return DefaultReturn
            Return String.Format("{0:c}", Me.ExamSessionApplicant_Bursary1Amt)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Bursary1Amt", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' A Decimal compared with Nothing is compared with 0. A zero amount
                            ' and a missing lookup therefore both hide the field in Details mode:
                            ' 0.00 is hidden and 0.01 is shown.
                            If ExamSessionApplicant_Bursary1Amt = Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Bursary2Amt"

    <VSEditor("tblExamSessionApplicant", "Bursary2Amt")>
    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from ?. is replaced with 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.Bursary2Amt, 0D)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_Bursary2Amt", DefaultReturn) Then Return DefaultReturn
            ' Same currency formatting as Bursary1Amt, using the current culture.
            Return String.Format("{0:c}", Me.ExamSessionApplicant_Bursary2Amt)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Bursary2Amt", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Bursary2Amt = Nothing Then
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

#End Region

#Region "ExamSessionApplicant_InterestSource"

    <VSEditor("tblExamSessionApplicant", "InterestSource")>
    Public ReadOnly Property ExamSessionApplicant_InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.InterestSource
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_InterestSource_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_InterestSource", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_InterestSource Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_AdditionalInformationXML"

    ''' <summary>
    ''' The attribute records a maximum length of 10000. The value is the raw XML text from the
    ''' lookup, and the Formatted property below is the display form.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AdditionalInformationXML Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.AdditionalInformationXML
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_AdditionalInformationXML", DefaultReturn) Then Return DefaultReturn
            ' Unlike the date and currency texts, the display form comes from
            ' CoreFunctions.FormatXMLContent rather than String.Format.
            Return CoreFunctions.FormatXMLContent(ExamSessionApplicant_AdditionalInformationXML)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_AdditionalInformationXML", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' In Details mode the field hides on an empty or Nothing XML string.
                            ' The formatted text plays no part in this test.
                            If ExamSessionApplicant_AdditionalInformationXML = "" Then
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

#End Region

#Region "ExamSessionApplicant_AdditionalInformationForm"

    <VSEditor("tblExamSessionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_AdditionalInformationForm", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_AdditionalInformationForm Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_LeaveRequestDate"

    <VSEditor("tblExamSessionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate As Date?
        Get
            ' A nullable date taken from the lookup. Design mode converts the string literal to a
            ' Date value.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_LeaveRequestDate", DefaultReturn) Then Return DefaultReturn
            ' An unset date returns DefaultReturn before formatting, so it shows as empty text
            ' rather than as Date.MinValue.
            If ExamSessionApplicant_LeaveRequestDate Is Nothing Then Return DefaultReturn
            ' A Date? with a value is formatted as its underlying Date, so dd-MMM-yy applies as it
            ' does for a plain Date.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSessionApplicant_LeaveRequestDate)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_LeaveRequestDate", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_LeaveRequestDate Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_LeaveRequestInfo"

    <VSEditor("tblExamSessionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property ExamSessionApplicant_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            ' Free text, up to 255 characters per the attribute, shown without formatting.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_LeaveRequestInfo", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_LeaveRequestInfo = "" Then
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

#End Region

#Region "ExamSessionApplicant_LeaveReason"

    <VSEditor("tblExamSessionApplicant", "LeaveReason")>
    Public ReadOnly Property ExamSessionApplicant_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.LeaveReason
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveReason_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_LeaveReason", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_LeaveReason Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_LeaveReasonInfo"

    <VSEditor("tblExamSessionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property ExamSessionApplicant_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            ' Companion text to the LeaveReason key, read from the lookup on its own. Either value
            ' can be set without the other.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_LeaveReasonInfo", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_LeaveReasonInfo = "" Then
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

#End Region

#Region "ExamSessionApplicant_FinishDate"

    <VSEditor("tblExamSessionApplicant", "FinishDate")>
    Public ReadOnly Property ExamSessionApplicant_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.FinishDate
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_FinishDate_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_FinishDate", DefaultReturn) Then Return DefaultReturn
            If ExamSessionApplicant_FinishDate Is Nothing Then Return DefaultReturn
            ' The same date-only format is used, so the time part of FinishDate is not shown.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSessionApplicant_FinishDate)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_FinishDate_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_FinishDate", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_FinishDate Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_ChangeRequestDate"

    <VSEditor("tblExamSessionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Nullable date, where Nothing means no change request date is recorded. Visibility
            ' and formatting both treat Nothing as empty.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ChangeRequestDate
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_ChangeRequestDate", DefaultReturn) Then Return DefaultReturn
            If ExamSessionApplicant_ChangeRequestDate Is Nothing Then Return DefaultReturn
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSessionApplicant_ChangeRequestDate)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ChangeRequestDate", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ChangeRequestDate Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_ChangeRequestInfo"

    <VSEditor("tblExamSessionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property ExamSessionApplicant_ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ChangeRequestInfo
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ChangeRequestInfo", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ChangeRequestInfo = "" Then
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

#End Region

#Region "ExamSessionApplicant_ExamTime"

    <VSEditor("tblExamSessionApplicant", "ExamTime")>
    Public ReadOnly Property ExamSessionApplicant_ExamTime As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ExamTime
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamTime_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_ExamTime", DefaultReturn) Then Return DefaultReturn
            If ExamSessionApplicant_ExamTime Is Nothing Then Return DefaultReturn
            ' Only the date part of ExamTime appears in this text. The hour and minute are not
            ' shown.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ExamSessionApplicant_ExamTime)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamTime_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ExamTime", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ExamTime", "Exam Time")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ExamTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' In Details mode the field hides when no exam time is set. Other
                            ' modes show it with an empty formatted text.
                            If ExamSessionApplicant_ExamTime Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_ExamCentre"

    <VSEditor("tblExamSessionApplicant", "ExamCentre")>
    Public ReadOnly Property ExamSessionApplicant_ExamCentre As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ExamCentre
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamCentre_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ExamCentre", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ExamCentre", "Exam Centre")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamCentre_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ExamCentre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ExamCentre Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_UnavailableDates"

    <VSEditor("tblExamSessionApplicant", "UnavailableDates", MaxLength:=256)>
    Public ReadOnly Property ExamSessionApplicant_UnavailableDates As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(UnavailableDates Value)"
            ' Plain text, up to 256 characters per the attribute. It is shown as is, and no dates
            ' are parsed from it here.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.UnavailableDates
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_UnavailableDates_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_UnavailableDates", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("UnavailableDates", "Unavailable Dates")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_UnavailableDates_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_UnavailableDates")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_UnavailableDates = "" Then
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

#End Region

#Region "ExamSessionApplicant_TeacherGivenPermission"

    <VSEditor("tblExamSessionApplicant", "TeacherGivenPermission")>
    Public ReadOnly Property ExamSessionApplicant_TeacherGivenPermission As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing from ?. is replaced with False.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.TeacherGivenPermission, False)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_TeacherGivenPermission_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_TeacherGivenPermission", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("TeacherGivenPermission", "Teacher Given Permission")
        End Get
    End Property

    ''' <summary>
    ''' Boolean columns have no Details-mode check, so a False value stays visible when the hook
    ''' returns Notspecified.
    ''' </summary>
    Public ReadOnly Property ExamSessionApplicant_TeacherGivenPermission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_TeacherGivenPermission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_ApplicantsTeacherName"

    <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherName", MaxLength:=256)>
    Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicantsTeacherName Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ApplicantsTeacherName
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherName_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ApplicantsTeacherName", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ApplicantsTeacherName", "Applicants Teacher Name")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ApplicantsTeacherName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ApplicantsTeacherName = "" Then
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

#End Region

#Region "ExamSessionApplicant_ApplicantsTeacherEmail"

    <VSEditor("tblExamSessionApplicant", "ApplicantsTeacherEmail", MaxLength:=256)>
    Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ApplicantsTeacherEmail Value)"
            ' Text, up to 256 characters per the attribute, passed through unchanged, and Nothing
            ' when there is no lookup.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ApplicantsTeacherEmail
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherEmail_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ApplicantsTeacherEmail", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ApplicantsTeacherEmail", "Applicants Teacher Email")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ApplicantsTeacherEmail_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ApplicantsTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ApplicantsTeacherEmail = "" Then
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

#End Region

#Region "ExamSessionApplicant_PrerequisiteResult"

    <VSEditor("tblExamSessionApplicant", "PrerequisiteResult")>
    Public ReadOnly Property ExamSessionApplicant_PrerequisiteResult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing from ?. is replaced with False.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.PrerequisiteResult, False)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PrerequisiteResult_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_PrerequisiteResult", DefaultReturn) Then Return DefaultReturn
            ' The label language key is the bare column name "PrerequisiteResult". The user-code
            ' hook uses the prefixed name.
            Return XperiosLanguage.GetLanguageString("PrerequisiteResult", "Prerequisite Result")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PrerequisiteResult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_PrerequisiteResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_PrerequisiteDate"

    ''' <summary>
    ''' Despite the name, this is a String of at most 4 characters per the attribute, not a Date. No
    ''' date parsing or formatting is applied to it.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "PrerequisiteDate", MaxLength:=4)>
    Public ReadOnly Property ExamSessionApplicant_PrerequisiteDate As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PrerequisiteDate Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.PrerequisiteDate
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PrerequisiteDate_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_PrerequisiteDate", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("PrerequisiteDate", "Prerequisite Date")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PrerequisiteDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_PrerequisiteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_PrerequisiteDate = "" Then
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

#End Region

#Region "ExamSessionApplicant_Subject"

    <VSEditor("tblExamSessionApplicant", "Subject")>
    Public ReadOnly Property ExamSessionApplicant_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable subject key, and Nothing when the applicant lookup is absent.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Subject
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Subject_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Subject", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Subject", "Subject")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Subject Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Notes"

    <VSEditor("tblExamSessionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property ExamSessionApplicant_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Notes text of up to 1000 characters, shown without a Formatted variant.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Notes
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Notes_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Notes", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Notes", "Notes")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Notes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Notes = "" Then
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

#End Region

#Region "ExamSessionApplicant_ExamSessionGrade"

    ''' <summary>
    ''' Non-nullable Guid. A missing lookup gives the Guid default.
    ''' </summary>
    <VSEditor("tblExamSessionApplicant", "ExamSessionGrade")>
    Public ReadOnly Property ExamSessionApplicant_ExamSessionGrade As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.ExamSessionGrade, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSessionGrade_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ExamSessionGrade", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ExamSessionGrade", "Exam Session Grade")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSessionGrade_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ExamSessionGrade")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_AccompanistRequired"

    <VSEditor("tblExamSessionApplicant", "AccompanistRequired")>
    Public ReadOnly Property ExamSessionApplicant_AccompanistRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing from ?. is replaced with False.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.AccompanistRequired, False)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AccompanistRequired_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_AccompanistRequired", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("AccompanistRequired", "Accompanist Required")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AccompanistRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_AccompanistRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_AccompanistCost"

    <VSEditor("tblExamSessionApplicant", "AccompanistCost")>
    Public ReadOnly Property ExamSessionApplicant_AccompanistCost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from ?. is replaced with 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.AccompanistCost, 0D)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AccompanistCost_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_AccompanistCost", DefaultReturn) Then Return DefaultReturn
            Return String.Format("{0:c}", Me.ExamSessionApplicant_AccompanistCost)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AccompanistCost_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_AccompanistCost", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("AccompanistCost", "Accompanist Cost")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AccompanistCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_AccompanistCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' A cost of 0 and a missing lookup both read 0 here, so in Details
                            ' mode neither can be told apart and both hide.
                            If ExamSessionApplicant_AccompanistCost = Nothing Then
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

#End Region

#Region "ExamSessionApplicant_CertificateRequired"

    <VSEditor("tblExamSessionApplicant", "CertificateRequired")>
    Public ReadOnly Property ExamSessionApplicant_CertificateRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing from ?. is replaced with False.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.CertificateRequired, False)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_CertificateRequired_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_CertificateRequired", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("CertificateRequired", "Certificate Required")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_CertificateRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_CertificateRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_CertificateCost"

    <VSEditor("tblExamSessionApplicant", "CertificateCost")>
    Public ReadOnly Property ExamSessionApplicant_CertificateCost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from ?. is replaced with 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.CertificateCost, 0D)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_CertificateCost_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_CertificateCost", DefaultReturn) Then Return DefaultReturn
            ' Certificate cost uses the same current-culture currency text as the other amounts.
            Return String.Format("{0:c}", Me.ExamSessionApplicant_CertificateCost)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_CertificateCost_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_CertificateCost", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("CertificateCost", "Certificate Cost")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_CertificateCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_CertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_CertificateCost = Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Tags"

    <VSEditor("tblExamSessionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ExamSessionApplicant_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Tags text of up to 4000 characters, kept as a single string. No splitting into
            ' separate tags happens here.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Tags
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Tags_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Tags", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Tags = "" Then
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

#End Region

#Region "ExamSessionApplicant_Remission"

    <VSEditor("tblExamSessionApplicant", "Remission")>
    Public ReadOnly Property ExamSessionApplicant_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nullable key. Remission and Subsidy are read independently from the lookup.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Remission
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Remission_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Remission", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Remission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Remission Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Subsidy"

    <VSEditor("tblExamSessionApplicant", "Subsidy")>
    Public ReadOnly Property ExamSessionApplicant_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Subsidy
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Subsidy_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Subsidy", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Subsidy Is Nothing Then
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

#End Region

#Region "ExamSessionApplicant_DiscountDsc"

    <VSEditor("tblExamSessionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property ExamSessionApplicant_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' Descriptive text for the discount, separate from the Discount amount.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_DiscountDsc_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_DiscountDsc", DefaultReturn) Then Return DefaultReturn
            ' The fallback text is "Discount", the same as for ExamSessionApplicant_Discount, but
            ' the language keys differ: "DiscountDsc" and "Discount".
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_DiscountDsc = "" Then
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

#End Region

#Region "ExamSessionApplicant_Discount"

    <VSEditor("tblExamSessionApplicant", "Discount")>
    Public ReadOnly Property ExamSessionApplicant_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from ?. is replaced with 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.Discount, 0D)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Discount_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_Discount", DefaultReturn) Then Return DefaultReturn
            ' Discount amount as currency in the current culture. A missing lookup shows the
            ' currency form of 0.
            Return String.Format("{0:c}", Me.ExamSessionApplicant_Discount)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Discount_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Discount", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Discount = Nothing Then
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

#End Region

#Region "ExamSessionApplicant_Narrative"

    <VSEditor("tblExamSessionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property ExamSessionApplicant_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' Narrative text of up to 255 characters, and Nothing without a lookup.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Narrative_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_Narrative", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_Narrative_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_Narrative = "" Then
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

#End Region

#Region "ExamSessionApplicant_VATCode"

    <VSEditor("tblExamSessionApplicant", "VATCode")>
    Public ReadOnly Property ExamSessionApplicant_VATCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Non-nullable Guid. A missing lookup gives the Guid default.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.VATCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_VATCode_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_VATCode", DefaultReturn) Then Return DefaultReturn
            ' The fallback label is "VATCode" with no space, unlike the spaced fallbacks of the
            ' other columns.
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_VATCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_ExamSessionDsc"

    ''' <summary>
    ''' The attribute names tblExamSession instead of tblExamSessionApplicant, yet the value is
    ''' still read through the applicant lookup.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSessionApplicant_ExamSessionDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamSessionDsc Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ExamSessionDsc
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSessionDsc_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ExamSessionDsc", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ExamSessionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ExamSessionDsc = "" Then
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

#End Region

#Region "ExamSessionApplicant_ServiceType"

    <VSEditor("tblExamSession", "ServiceType")>
    Public ReadOnly Property ExamSessionApplicant_ServiceType As Guid
        Get
            ' Service type key, also listed under tblExamSession in its attribute.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Non-nullable Guid. A missing lookup gives the Guid default.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ServiceType_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ServiceType", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_ServiceTypeDsc"

    ''' <summary>
    ''' Description listed under tblServiceType. Its fallback label "Service Type" matches the label
    ''' of the ServiceType key.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSessionApplicant_ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeDsc Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.ServiceTypeDsc
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ServiceTypeDsc_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ServiceTypeDsc", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ServiceTypeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_ServiceTypeDsc = "" Then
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

#End Region

#Region "ExamSessionApplicant_ServiceTypeCategory"

    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property ExamSessionApplicant_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' CByte(0) keeps the fallback the same type as the Byte return, so a missing lookup
            ' reads 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.ServiceTypeCategory, CByte(0))
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_ServiceTypeCategory", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_AcademicYear"

    <VSEditor("tblExamSession", "AcademicYear")>
    Public ReadOnly Property ExamSessionApplicant_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Non-nullable Guid. A missing lookup gives the Guid default.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.AcademicYear, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AcademicYear_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_AcademicYear", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_FirstName"

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property ExamSessionApplicant_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            ' First name, up to 30 characters per the tblContact attribute, read from the
            ' applicant lookup.
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_FirstName_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_FirstName", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_FirstName = "" Then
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

#End Region

#Region "ExamSessionApplicant_LastName"

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property ExamSessionApplicant_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return Me.ExamSessionApplicant_ExamSessionApplicantLK?.LastName
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LastName_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_LastName", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' In Details mode, an empty or Nothing last name hides the field.
                            If ExamSessionApplicant_LastName = "" Then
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

#End Region

#Region "ExamSessionApplicant_BlockAllCommunication"

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ExamSessionApplicant_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A Nothing from ?. is replaced with False.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.BlockAllCommunication, False)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_BlockAllCommunication_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_BlockAllCommunication", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ExamSessionApplicant_TransValue"

    ''' <summary>
    ''' The attribute carries an empty table name, unlike the other columns, which name a table.
    ''' </summary>
    <VSEditor("", "TransValue")>
    Public ReadOnly Property ExamSessionApplicant_TransValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from ?. is replaced with 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.TransValue, 0D)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_TransValue_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_TransValue", DefaultReturn) Then Return DefaultReturn
            ' Shows the transaction value as currency in the current culture.
            Return String.Format("{0:c}", Me.ExamSessionApplicant_TransValue)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_TransValue_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_TransValue", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_TransValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_TransValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            If ExamSessionApplicant_TransValue = Nothing Then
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

#End Region

#Region "ExamSessionApplicant_PaidValue"

    <VSEditor("", "PaidValue")>
    Public ReadOnly Property ExamSessionApplicant_PaidValue As Decimal
        Get
            ' Paid amount, and 0 when there is no lookup or the value is 0.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A Nothing from ?. is replaced with 0.
            Return If(Me.ExamSessionApplicant_ExamSessionApplicantLK?.PaidValue, 0D)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PaidValue_Formatted As String
        Get
            Dim DefaultReturn As String = ""
            If UserGetFormattedValue("ExamSessionApplicant_PaidValue", DefaultReturn) Then Return DefaultReturn
            Return String.Format("{0:c}", Me.ExamSessionApplicant_PaidValue)
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PaidValue_Label As String
        Get
            Dim DefaultReturn As String = ""
            If Me.UserGetLabelDsc("ExamSessionApplicant_PaidValue", DefaultReturn) Then Return DefaultReturn
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property

    Public ReadOnly Property ExamSessionApplicant_PaidValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSessionApplicant_PaidValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Details
                            ' In Details mode, a paid value of 0 hides the field, for example
                            ' before anything is paid.
                            If ExamSessionApplicant_PaidValue = Nothing Then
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

#End Region

#End Region

#End Region

#End Region

#Region "Overrides"

#Region "IUpdateableModel"

    ''' <summary>
    ''' Fetches only when no item model is loaded, and a loaded model is never refreshed here. The
    ''' fetch uses the ExamSessionTimeSlot key, which without a model comes from the lookup's "ID"
    ''' column.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        'Load the details if necessary
        If Me.ItemModel Is Nothing Then

            ' The parameterless overload supplies the current key and a mask of 0.
            Return Await GetItemAsync()

        End If

        ' When a model is already loaded, a freshly constructed reply is returned, so callers
        ' cannot tell from it whether a fetch took place.
        Return New ServerReplyContext

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)

        ' Fetches by the key the item currently holds. Without a model or lookup, that is the Guid
        ' default.
        Return Await GetItemAsync(ExamSessionTimeSlot, IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)

        'Assign the properties to the proxy and query
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' The mask is stored before UpdateRequiredAsync runs. When no update is required, a fresh
        ' reply is returned and ItemModel stays as it was.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext()

        'Load the lookups
        If Me.ParentCollection Is Nothing Then

            ' Lookups are loaded only for a standalone item, and items inside a collection skip
            ' this step. LoadLookupsAsync in this class always returns True, and that value is
            ' stored in LookupsLoaded.
            Dim ptr = Me
            ptr.LookupsLoaded = Await Me.LoadLookupsAsync()

        End If

        'Indicate before
        BeforeGetItem()

        'Make the call
        Dim Proxy As New ExamSessionTimeSlotProxy(UseMaster, False)
        ' A new proxy is created for each call, using the UseMaster setting of this view model.
        Dim Ret As ServerModelReplyContext(Of ExamSessionTimeSlotModel) = Await Proxy.GetExamSessionTimeSlotModelAsync(ID)

        If Ret.Success Then

            ' A successful call that returns no model is turned into a failure with the message
            ' "ExamSessionTimeSlot with ID <key> not found", and ItemModel is left unchanged.
            If Ret.Model Is Nothing Then

                Ret.ResultInformation = ""
                Ret.Success = False
                Ret.ErrorContext = New ErrorContext("ExamSessionTimeSlot with ID " & ID.ToString() & " not found")
                Return Ret.ToServerReplyContext

            Else

                'Assign the model
                Me.ItemModel = Ret.Model

                'Load linked tables i.e. All tables below this one in a table hierarchy
                Dim LoadLTRC = Await LoadLinkedTablesAsync()

                'Indicate after
                Dim AfterGetRC = Await AfterGetItemAsync()
                ' Cleared last, after the model assignment, the linked-table load and the
                ' after-get hook, so nothing done during loading leaves the item marked modified.
                ' LoadLTRC and AfterGetRC are not inspected.
                Modified = False

            End If

        End If

        ' A failed proxy call reaches this line with ItemModel untouched, and its reply is
        ' returned as it came.
        Return Ret.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Completes at once with a fresh reply, and loads no linked tables for this item.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        'Nothing to do
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Called by GetItemAsync after the model is assigned. It completes at once without loading
    ''' anything for this type.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        'Nothing to do
        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' The steps run in a fixed order and stop at the first failure, returning that step's reply:
    ''' before hook, then proxy update, then after hook. Modified is cleared and the lookup sync
    ''' runs only after all three succeed. The outcome of the sync does not change the returned
    ''' reply.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        'Call the save before
        Dim BeforeSave = Await BeforeUpdateUserCodeAsync()
        ' When the before hook fails, nothing is sent to the server and Modified keeps its value.
        If BeforeSave.Success = False Then Return BeforeSave

        'Call the proxy
        Dim DataProxy As New ExamSessionTimeSlotProxy(UseMaster, False)
        Dim ServerReply = Await DataProxy.UpdateExamSessionTimeSlotModelAsync(Me.ItemModel)
        ' When the server update fails, the after hook does not run and Modified stays True.
        If ServerReply.Success = False Then Return ServerReply

        'Call the save after
        Dim AfterSave = Await AfterUpdateUserCodeAsync()
        ' A failing after hook returns its own reply, even though the server update has already
        ' succeeded, and Modified stays True.
        If AfterSave.Success = False Then Return AfterSave

        Modified = False

        'Update Lookup Tables
        Await UpdateLKDataAsync(DataProxy)

        ' The reply returned is the server reply from the update, not the after-hook reply.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Mirrors the saved item into the lookup sync through the same proxy used for the save.
    ''' ItemModel must be loaded, because it is dereferenced at once. The added-or-modified test
    ''' runs first, so the delete branch runs only when that test is False.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ExamSessionTimeSlotProxy As ExamSessionTimeSlotProxy) As Task

        If Me.ItemModel.WasAddedOrModified() Then

            ' A new model is built from the view-model getters, which read from ItemModel. The
            ' sync therefore receives a separate object that holds the seven field values, not the
            ' item model itself.
            Dim LKM As New ExamSessionTimeSlotModel With {
                    .ExamSessionTimeSlot = ExamSessionTimeSlot,
                    .ExamSession = ExamSession,
                    .SlotTime = SlotTime,
                    .AvailableSpaces = AvailableSpaces,
                    .AllocatedSpaces = AllocatedSpaces,
                    .Duration = Duration,
                    .ExamSessionApplicant = ExamSessionApplicant
                }

            Await ExamSessionTimeSlotProxy.UpdateExamSessionTimeSlotToSyncAsync(True, LKM)

        ElseIf Me.ItemModel.WasDeleted() Then

            ' A deleted item sends only its key to the sync delete. An item that was neither
            ' added, modified nor deleted sends nothing.
            Await ExamSessionTimeSlotProxy.DeleteExamSessionTimeSlotToSyncAsync(True, ExamSessionTimeSlot)

        End If

    End Function

    ''' <summary>
    ''' Sets LookupsLoaded itself and completes at once with True. No lookup data is fetched for
    ''' this type.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        LookupsLoaded = True
        Return Await Task.FromResult(True)

    End Function

#End Region

#End Region

#End Region

End Class
