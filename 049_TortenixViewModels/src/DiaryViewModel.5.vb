' Holds the part of the diary item view model that shows read-only fields from two linked records:
' a task result lookup and a register key lookup. It also holds calendar-style time helpers. Each
' linked field has a value property, a label property and a visibility property. Label properties
' ask UserGetLabelDsc first and fall back to EnsembleViewModel.GetTextString. Visibility
' properties let UserCodeCheckVisibility decide, and under Automatic they consult ViewMode. Every
' RegisterKey_* value reads through RegisterKey_RegisterKeyLK, which resolves and caches the
' matching lookup row. The time helpers all derive from StartDateTime plus Duration in minutes.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Data.SqlClient
Imports Zendevio.ViewModels

Partial Public Class DiaryViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Generated Code"

#Region "Declarations"
#End Region

#Region "Linked Lookups"

    ''' <summary>
    ''' When UserGetLabelDsc returns True, whatever sLabel holds afterwards is returned. Otherwise
    ''' the text is looked up under the key "MakeupRequired", with "Makeup Required" as the default
    ''' text. Every label property below follows this pattern with its own key and default.
    ''' </summary>
    Public ReadOnly Property TaskResult_MakeupRequired_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(TaskResult_MakeupRequired), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("MakeupRequired", "Makeup Required")
            End If

            Return sLabel
        End Get
    End Property
    ''' <summary>
    ''' Hidden gives False and Visible gives True. Automatic gives True for a Boolean field in every
    ''' view mode, because both inner branches return True.
    ''' </summary>
    Public ReadOnly Property TaskResult_MakeupRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TaskResult_MakeupRequired))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, this Boolean field stays visible whether ViewMode is View
                    ' or anything else, so an unchecked value is still shown.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTaskResult", "Archive")>
    Public ReadOnly Property TaskResult_Archive As Boolean
        Get
            ' The designer preview gets a constant here instead of reading the lookup.
            If Bootstrapper.isDesignMode Then Return False

            ' When the task result lookup is missing, the null-conditional yields False instead
            ' of throwing.
            Return If(TaskResult_TaskResultLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property TaskResult_Archive_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(TaskResult_Archive), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TaskResult_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The editor attribute names table tblTaskResult, column ColourHex, and a maximum length of 7.
    ''' </summary>
    <VSEditor("tblTaskResult", "ColourHex", MaxLength:=7)>
    Public ReadOnly Property TaskResult_ColourHex As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ColourHex Value)"

            ' Unlike the Boolean fields, a missing lookup is not coalesced, so this returns
            ' Nothing.
            Return TaskResult_TaskResultLK?.ColourHex
        End Get
    End Property
    Public ReadOnly Property TaskResult_ColourHex_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(TaskResult_ColourHex), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("ColourHex", "Colour Hex")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TaskResult_ColourHex))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB's string equality treats Nothing as equal to "", so in View mode
                            ' the field is hidden both when the colour is blank and when there is
                            ' no task result lookup at all.
                            If TaskResult_ColourHex = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            ' In any mode other than View, the field stays visible even when it is
                            ' empty.
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblTaskResult", "AvailableOnline")>
    Public ReadOnly Property TaskResult_AvailableOnline As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' A missing lookup reads as False rather than Nothing.
            Return If(TaskResult_TaskResultLK?.AvailableOnline, False)
        End Get
    End Property
    Public ReadOnly Property TaskResult_AvailableOnline_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(TaskResult_AvailableOnline), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("AvailableOnline", "Available Online")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property TaskResult_AvailableOnline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TaskResult_AvailableOnline))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    '  RegisterKeyLk link
    Public Overloads Property RegisterKey_RegisterKeyLK As LKRegisterKeyViewModel
        Get
            ' The getter resolves the lookup row for the current RegisterKey. A key of Nothing
            ' always yields Nothing, before any list or cache is consulted.
            If RegisterKey Is Nothing Then Return Nothing

            ' Inside a collection, the lookup list comes from ParentCollection.RegisterKeyLK. A
            ' standalone item uses its own RegisterKeyLK list.
            If ParentCollection IsNot Nothing Then
                'RegisterKeyLK is already loaded in ParentCollection.RegisterKeyLK
                If ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(RegisterKeyViewModel) Then
                    ' The exact GetType equality means only a parent whose runtime type is
                    ' RegisterKeyViewModel itself takes this shortcut; a subclass does not. The
                    ' parent's lookup is returned without comparing its ID to RegisterKey and
                    ' without touching the cache.
                    Return TryCast(ParentCollection.ParentRecordCardViewModel, RegisterKeyViewModel).LKRegisterKeyViewModel
                End If

                ' With no collection-level lookup list there is nothing to search, so the result
                ' is Nothing even if a cached row exists.
                If ParentCollection.RegisterKeyLK Is Nothing Then Return Nothing
            Else
                ' A standalone item without its own lookup list likewise returns Nothing.
                If RegisterKeyLK Is Nothing Then Return Nothing
            End If

            ' The cached row is reused only while its ID still equals RegisterKey. For example, if
            ' RegisterKey changes from key A to key B, the row for A no longer matches, so the
            ' cache is dropped and the list is scanned again.
            If m_RegisterKey_RegisterKeyLK Is Nothing OrElse m_RegisterKey_RegisterKeyLK.ID <> RegisterKey Then
                ' The cache is cleared before the scan, so a key absent from the list gives
                ' Nothing rather than the stale row.
                m_RegisterKey_RegisterKeyLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each lookup In ParentCollection.RegisterKeyLK
                        ' This is a linear scan in which the first row with a matching ID wins;
                        ' later rows with the same ID are never returned.
                        If lookup.ID = RegisterKey Then
                            m_RegisterKey_RegisterKeyLK = lookup
                            Exit For
                        End If
                    Next
                Else
                    For Each lookup In RegisterKeyLK
                        ' Same first-match rule for the item's own list.
                        If lookup.ID = RegisterKey Then
                            m_RegisterKey_RegisterKeyLK = lookup
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_RegisterKey_RegisterKeyLK
        End Get
        Set(value As LKRegisterKeyViewModel)
            ' The assigned row is cached even when it is Nothing. Assigning Nothing leaves
            ' RegisterKey unchanged, so the next read resolves the row again from the key.
            m_RegisterKey_RegisterKeyLK = value
            ' The key is rewritten and the item marked dirty only when the new row's ID differs
            ' from RegisterKey. The explicit Is Nothing test is needed because comparing against a
            ' RegisterKey of Nothing yields no definite True.
            If m_RegisterKey_RegisterKeyLK IsNot Nothing AndAlso (RegisterKey <> m_RegisterKey_RegisterKeyLK.ID OrElse RegisterKey Is Nothing) Then
                RegisterKey = m_RegisterKey_RegisterKeyLK.ID
                ' When Attached is True, the dirty flag is set on ParentCollection; otherwise it
                ' is set on this item.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property RegisterKey_DisplayName As String
        Get
            ' The designer shows a fixed placeholder, and a missing lookup returns Nothing.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"

            Return RegisterKey_RegisterKeyLK?.DisplayName
        End Get
    End Property
    ''' <summary>
    ''' This and each RegisterKey_* value below read RegisterKey_RegisterKeyLK, so every read may
    ''' run the cache check and, on a miss, the list scan.
    ''' </summary>
    <VSEditor("tblRegisterKey", "RegisterKeyDsc", MaxLength:=50)>
    Public ReadOnly Property RegisterKey_RegisterKeyDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(RegisterKeyDsc Value)"

            Return RegisterKey_RegisterKeyLK?.RegisterKeyDsc
        End Get
    End Property
    Public ReadOnly Property RegisterKey_RegisterKeyDsc_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(RegisterKey_RegisterKeyDsc), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("RegisterKeyDsc", "Register Key")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_RegisterKeyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RegisterKey_RegisterKeyDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a blank description hides the field, and so does a
                            ' missing lookup, because Nothing equals "" here.
                            If RegisterKey_RegisterKeyDsc = "" Then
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
    <VSEditor("tblRegisterKey", "RegisterKeyChar", MaxLength:=10)>
    Public ReadOnly Property RegisterKey_RegisterKeyChar As String
        Get
            If Bootstrapper.isDesignMode Then Return "(RegisterKeyChar Value)"

            ' Returns Nothing when no register key row is resolved.
            Return RegisterKey_RegisterKeyLK?.RegisterKeyChar
        End Get
    End Property
    Public ReadOnly Property RegisterKey_RegisterKeyChar_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(RegisterKey_RegisterKeyChar), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("RegisterKeyChar", "Register Key Char")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_RegisterKeyChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RegisterKey_RegisterKeyChar))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same hide-when-empty rule in View mode, applied to the key
                            ' character.
                            If RegisterKey_RegisterKeyChar = "" Then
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
    <VSEditor("tblRegisterKey", "Present")>
    Public ReadOnly Property RegisterKey_Present As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' A missing lookup reads as False, so the flag shows as unset rather than Nothing.
            Return If(RegisterKey_RegisterKeyLK?.Present, False)
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Present_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(RegisterKey_Present), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("Present", "Present")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Present_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RegisterKey_Present))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with the other Boolean fields, Automatic keeps this visible in
                            ' every mode.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblRegisterKey", "Chargeable")>
    Public ReadOnly Property RegisterKey_Chargeable As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' Same False fallback when no register key row is resolved.
            Return If(RegisterKey_RegisterKeyLK?.Chargeable, False)
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Chargeable_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(RegisterKey_Chargeable), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("Chargeable", "Chargeable")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Chargeable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RegisterKey_Chargeable))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblRegisterKey", "Colour", MaxLength:=20)>
    Public ReadOnly Property RegisterKey_Colour As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Colour Value)"

            ' Returns Nothing when the lookup is missing; this feeds the visibility test below.
            Return RegisterKey_RegisterKeyLK?.Colour
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Colour_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(RegisterKey_Colour), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("Colour", "Colour")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Colour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RegisterKey_Colour))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode, a blank or missing colour hides the field.
                            If RegisterKey_Colour = "" Then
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
    <VSEditor("tblRegisterKey", "Archive")>
    Public ReadOnly Property RegisterKey_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False

            ' Same False fallback as the other register key flags.
            Return If(RegisterKey_RegisterKeyLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Archive_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(RegisterKey_Archive), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RegisterKey_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblRegisterKey", "ColourHex", MaxLength:=7)>
    Public ReadOnly Property RegisterKey_ColourHex As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ColourHex Value)"

            ' The string is passed through as stored, with no coalescing.
            Return RegisterKey_RegisterKeyLK?.ColourHex
        End Get
    End Property
    Public ReadOnly Property RegisterKey_ColourHex_Label As String
        Get
            Dim sLabel As String = ""

            If UserGetLabelDsc(NameOf(RegisterKey_ColourHex), sLabel) = False Then
                sLabel = EnsembleViewModel.GetTextString("ColourHex", "Colour Hex")
            End If

            Return sLabel
        End Get
    End Property
    Public ReadOnly Property RegisterKey_ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(RegisterKey_ColourHex))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Same hide-when-empty rule applied to the hex colour.
                            If RegisterKey_ColourHex = "" Then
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

    ''' <summary>
    ''' Each read builds a fresh instance over a new, empty DiaryModel, so design-time bindings
    ''' never share state.
    ''' </summary>
    Public Shared ReadOnly Property DiaryViewModel_DesignMode() As DiaryViewModel
        Get
            Dim vm As New DiaryViewModel(New DiaryViewModelCollection, True)
            Dim m As New DiaryModel
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property

    Public ReadOnly Property DayOfWeek As String
        Get
            ' The format is applied only when a start exists; otherwise an empty string is shown.
            If StartDateTime.HasValue Then
                ' "ddd" gives the abbreviated day name in the current culture, for example "Mon".
                Return String.Format("{0:ddd}", StartDateTime)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property StartTime As String
        Get
            If StartDateTime.HasValue Then
                ' "HH:mm" is 24-hour time, so 2:05 pm shows as "14:05".
                Return String.Format("{0:HH:mm}", StartDateTime)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property EndTime As String
        Get
            If StartDateTime.HasValue Then
                ' The end is the start plus Duration minutes, with the date dropped. For example,
                ' a start of 23:30 with a Duration of 90 shows "01:00".
                Return String.Format("{0:HH:mm}", StartDateTime.Value.AddMinutes(Duration))
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property EndDateTime As Date
        Get
            If StartDateTime.HasValue Then
                ' Uses the same start-plus-Duration rule as EndTime, but keeps the full date.
                Return StartDateTime.Value.AddMinutes(Duration)
            Else
                ' Nothing for Date is Date.MinValue, not an empty value, so callers get 01/01/0001
                ' 00:00 when no start is set.
                Return Nothing
            End If
        End Get
        Set(value As Date)
            ' Duration is rebuilt from the days, hours and minutes of the span. Seconds are
            ' dropped: an end 2h30m after the start gives 150, and an end 25h later gives 1500.
            Dim tsSpan As TimeSpan = value - StartDateTime
            ' A negative span also works out: an end 90 minutes before the start gives Hours -1
            ' and Minutes -30, so Duration becomes -90.
            Duration = tsSpan.Days * 1440 + tsSpan.Hours * 60 + tsSpan.Minutes
            RaisePropertyChanged(NameOf(StartDateTime))
        End Set
    End Property
    Public Property OwningCalendarId() As String
        Get
            Return m_OwningCalendarId
        End Get
        Set(ByVal value As String)
            ' The change notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_OwningCalendarId, value, "") Then
                RaisePropertyChanged("OwningCalendarId")
            End If
        End Set
    End Property
    Public Property OwningResourceId() As String
        Get
            Return m_OwningResourceId
        End Get
        Set(ByVal value As String)
            ' Same guarded notification as OwningCalendarId.
            If ChangePropertyValue(m_OwningResourceId, value, "") Then
                RaisePropertyChanged("OwningResourceId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' These are plain auto-properties, so unlike the two Id properties above, setting them raises
    ''' no property change notification.
    ''' </summary>
    Public Property RootActivityId As String
    Public Property OriginalOccurrenceStart As Date
    Public Property OriginalOccurrenceEnd As Date
    Public Property IsOccurrenceDeleted As Boolean
    Public Property VariantProperties As String
    Public Property RecurrenceVersion As String
    Public Property ReminderEnabled As Boolean
    ''' <summary>
    ''' Holds a plain Integer with no range check in this code.
    ''' </summary>
    Public Property ReminderInterval As Integer
    Public Property IsTimeZoneNeutral As Boolean
    Public Property Recurrence As String

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Me is required here because the parameter shadows the ID property. ID is set before
        ' delegating, since the mask-only overload takes no ID argument.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
End Class
