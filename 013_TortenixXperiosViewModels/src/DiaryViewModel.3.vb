' Exposes diary-entry fields to a bound user interface, pairing each value with derived label,
' tooltip, visibility and formatted-text properties. Every value getter reads in a fixed order: a
' literal while the designer is running, then the loaded ItemModel, then the LKDiaryViewModel
' lookup by key, and otherwise the type's default. Setters write only through ItemModel, raise
' change notifications for the value and its dependents, and then mark the item, the instance and,
' when attached, its parent collection as modified. Labels, tooltips, visibility and formatting
' each ask a user hook first and fall back to built-in rules only when the hook gives nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Threading

Partial Public Class DiaryViewModel

    #Region "Item Model"

    #End Region

    #Region "Readonly properties not linked to item model or proxy "

    ''' <summary>
    ''' Tooltip for the disputed-reason field; a user-defined tooltip wins, and the language lookup
    ''' runs only when none is returned.
    ''' </summary>
    Public ReadOnly Property CustomerDisputedReason_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("CustomerDisputedReason")
            ' In Visual Basic a Nothing string compares equal to "", so a null result from
            ' UserDefinedToolTip also falls through to the language lookup.
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("CustomerDisputedReason_ToolTip", "Enter Customer Disputed Reason")
            End If
            Return sTmp
        End Get
    End Property
    #End Region


#Region "New Item Model properties"

    #Region "Properties For Item Model"

    #End Region

#End Region

#Region "Proxy link properties"

    #Region "Proxy object is not set to an instance of an object"

    #End Region

    #Region "Proxy Object does not have field defined"



    #End Region

    #Region "Proxy Property Functions "


    ''' <summary>
    ''' The attribute ties the property to column Description of tblDiary with a maximum length of
    ''' 1000. Reads prefer the editable ItemModel and fall back to the read-only lookup row. Writes
    ''' go only to ItemModel, so when only the lookup is present an assignment is dropped without
    ''' error.
    ''' </summary>
    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public Overloads Property Description As String
        Get
            ' The design-mode check comes first so the designer never touches ItemModel or the
            ' lookup, which may not exist at design time.
            If Bootstrapper.IsDesignMode Then
                Return "(Description Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Description
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("Description")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored outright, so this setter cannot clear the field to
            ' null; setting "" is the way to blank it.
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                ' The old value is taken before ChangePropertyValue runs so that PropertyModified
                ' receives the value from before the change.
                Dim sOldValue As String = Me.ItemModel.Description

                ' Change notifications are raised only when ChangePropertyValue returns True; the
                ' dirty-flag steps below run either way.
                If Me.ChangePropertyValue(Me.ItemModel.Description, value, "Description") Then
                    Me.RaisePropertyChanged("Description")
                End If

                ' MarkAsModified, Modified and PropertyModified run on every assignment that
                ' reaches this branch, including one that passes the current value again.
                Me.ItemModel.MarkAsModified()

                ' The parent collection is flagged only while the item is attached, so a detached
                ' instance never touches ParentCollection.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The closing True argument is passed the same way by every setter and IsChecked
                ' setter in this class.
                Me.PropertyModified("Description", sOldValue, True)

            End If
        End Set
    End Property

    ''' <summary>
    ''' A label override from UserGetLabelDsc is used when it returns True; otherwise the localised
    ''' string for key "Description" is looked up, with the English text passed alongside the key.
    ''' </summary>
    Public ReadOnly Property Description_Label As String
        Get
            Dim sTmp As String = ""
            ' The empty Then branch keeps the text UserGetLabelDsc placed in sTmp; only the Else
            ' branch replaces it.
            If Me.UserGetLabelDsc("Description", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            ' The user hook decides first: Hide gives False and Show gives True. For Notspecified
            ' the view mode decides. Any other enum value gives False.
            Select Case Me.UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only in View mode is an empty field hidden. Both Nothing and ""
                            ' compare equal to "", so a missing description hides the field while
                            ' edit modes still show it.
                            If Description = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Description_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("Description")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("Description_ToolTip", "Enter Description")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter entry-type code into display text unless UserGetFormattedValue supplies
    ''' its own.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Formatted As String
        Get
            Dim sTmp As String = ""
            ' When the hook returns True its text is used as is and the code mapping below is
            ' skipped.
            If Me.UserGetFormattedValue("DiaryEntryType", sTmp) Then
            Else
                If Me.DiaryEntryType Is Nothing Then
                    sTmp = ""
                Else
                    ' For example "O" yields "Other Entries" and "S" yields
                    ' "ScheduledTuitionApplicant"; any code outside C, E, G, O and S yields "".
                    Select Case Me.DiaryEntryType
                        Case "C" : sTmp = "Consultations"
                        Case "E" : sTmp = "ScheduledEventDelegate"
                        Case "G" : sTmp = "ScheduledGroupMember"
                        Case "O" : sTmp = "Other Entries"
                        Case "S" : sTmp = "ScheduledTuitionApplicant"
                        Case Else : sTmp = ""
                    End Select
                End If
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Single-character entry-type code (MaxLength 1) whose value drives DiaryEntryType_Formatted.
    ''' The read and write paths match Description's.
    ''' </summary>
    <VSEditor("tblDiary", "DiaryEntryType", MaxLength:=1)>
    Public Overloads Property DiaryEntryType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode the getter returns "C", which the formatter above maps to
                ' "Consultations".
                Return "C"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiaryEntryType
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("DiaryEntryType")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As String = Me.ItemModel.DiaryEntryType

                If Me.ChangePropertyValue(Me.ItemModel.DiaryEntryType, value, "DiaryEntryType") Then
                    Me.RaisePropertyChanged("DiaryEntryType")
                    ' DiaryEntryType_Formatted is derived from this value, so it must be notified
                    ' too, or a bound display of the formatted text would go stale.
                    Me.RaisePropertyChanged("DiaryEntryType_Formatted")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DiaryEntryType", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property DiaryEntryType_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("DiaryEntryType", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rules as Description_Visible: in View mode an empty or Nothing code hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If DiaryEntryType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Consultations choice. There is no view-mode rule here: the field name with
    ''' the option suffix goes to the hook, and Notspecified shows the choice.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_Consultations_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_Consultations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Consultations option, with its own hook key: only an explicit Hide, or an
    ''' unknown enum value, hides it.
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_ScheduledEventDelegate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_ScheduledEventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule, hook key "DiaryEntryType_ScheduledGroupMember".
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_ScheduledGroupMember_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_ScheduledGroupMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule, hook key "DiaryEntryType_OtherEntries".
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_OtherEntries_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_OtherEntries")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule, hook key "DiaryEntryType_ScheduledTuitionApplicant".
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_ScheduledTuitionApplicant_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryEntryType_ScheduledTuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip first; a null or empty result falls back to the localised
    ''' "DiaryEntryType_ToolTip".
    ''' </summary>
    Public ReadOnly Property DiaryEntryType_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("DiaryEntryType")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("DiaryEntryType_ToolTip", "Enter Diary Entry Type")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Guid identifier of the diary row. Unlike the string properties, it is read from the lookup
    ''' under key "ID", not "DiaryID".
    ''' </summary>
    <VSEditor("tblDiary", "DiaryID")>
    Public Overloads Property DiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.DiaryID
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid)("ID")
            Else
                ' Returning Nothing from a Guid property yields Guid.Empty, so with no model and
                ' no lookup callers get an empty Guid, not null.
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' Guid is a value type, so there is no null guard; any Guid, including Guid.Empty, is
            ' written through.
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As Guid = Me.ItemModel.DiaryID

                If Me.ChangePropertyValue(Me.ItemModel.DiaryID, value, "DiaryID") Then
                    Me.RaisePropertyChanged("DiaryID")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("DiaryID", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("DiaryID", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches return True, so the identifier shows unless the hook says Hide or
    ''' returns an unrecognised value.
    ''' </summary>
    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("DiaryID")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("DiaryID_ToolTip", "Enter Diary ID")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Integer duration read and written like the other fields.
    ''' </summary>
    <VSEditor("tblDiary", "Duration")>
    Public Overloads Property Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Duration
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Integer)("Duration")
            Else
                ' Nothing converts to 0 for Integer, so a missing model and lookup read the same
                ' as a stored zero.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As Integer = Me.ItemModel.Duration

                If Me.ChangePropertyValue(Me.ItemModel.Duration, value, "Duration") Then
                    Me.RaisePropertyChanged("Duration")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Duration", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("Duration", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode a duration of 0 hides the field. This covers a stored
                            ' zero as well as the case with no model and no lookup.
                            If Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("Duration")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("Duration_ToolTip", "Enter Duration")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference, read from the model with null kept as Nothing, or from the lookup
    ''' as Guid? under key "EventDelegate".
    ''' </summary>
    <VSEditor("tblDiary", "EventDelegate")>
    Public Overloads Property EventDelegate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                ' An empty nullable in ItemModel is returned as Nothing, so callers can test
                ' HasValue on the result.
                If Me.ItemModel.EventDelegate.HasValue Then
                    Return Me.ItemModel.EventDelegate
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("EventDelegate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As Guid? = Me.ItemModel.EventDelegate

                ' No null guard here: assigning Nothing clears the reference, and
                ' EventDelegate_IsChecked relies on that.
                If Me.ChangePropertyValue(Me.ItemModel.EventDelegate, value, "EventDelegate") Then
                    Me.RaisePropertyChanged("EventDelegate")
                    ' EventDelegate_Visible depends on HasValue in View mode, and the lookup-named
                    ' property depends on the Guid, so both are notified with the value.
                    Me.RaisePropertyChanged("EventDelegate_Visible")
                    Me.RaisePropertyChanged("EventDelegate_EventDelegateLK")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("EventDelegate", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property EventDelegate_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("EventDelegate", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether EventDelegate is set; the getter is simply HasValue.
    ''' </summary>
    Public Overloads Property EventDelegate_IsChecked As Boolean
        Get
            Return (Me.EventDelegate.HasValue)
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = (Me.EventDelegate.HasValue)
            ' Only unchecking has an effect on the data: it sets EventDelegate to Nothing through
            ' its setter, which also flags the item. Checking leaves the value unchanged, so the
            ' getter stays False until a Guid is assigned.
            If value = False Then
                Me.EventDelegate = Nothing
            End If
            Me.RaisePropertyChanged("EventDelegate_IsChecked")
            Me.RaisePropertyChanged("EventDelegate_Visible")
            ' The recorded old value is the HasValue state from before the call, not the Guid.
            Me.PropertyModified("EventDelegate_IsChecked", bOldValue, True)
        End Set
    End Property

    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no Guid is set; other modes
                            ' always show it.
                            If EventDelegate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("EventDelegate")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("EventDelegate_ToolTip", "Enter Event Delegate")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid group-member reference, handled exactly like EventDelegate: null is kept, and
    ''' the lookup key matches the property name.
    ''' </summary>
    <VSEditor("tblDiary", "GroupMemberID")>
    Public Overloads Property GroupMemberID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.GroupMemberID.HasValue Then
                    Return Me.ItemModel.GroupMemberID
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Guid?)("GroupMemberID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As Guid? = Me.ItemModel.GroupMemberID

                If Me.ChangePropertyValue(Me.ItemModel.GroupMemberID, value, "GroupMemberID") Then
                    Me.RaisePropertyChanged("GroupMemberID")
                    ' Notifies the visibility and lookup-named dependents along with the value,
                    ' because both derive from whether and which Guid is set.
                    Me.RaisePropertyChanged("GroupMemberID_Visible")
                    Me.RaisePropertyChanged("GroupMemberID_GroupMemberIDLK")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("GroupMemberID", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("GroupMemberID", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Checkbox mirror of GroupMemberID.HasValue. Unchecking clears the reference, and checking
    ''' does not create one.
    ''' </summary>
    Public Overloads Property GroupMemberID_IsChecked As Boolean
        Get
            Return (Me.GroupMemberID.HasValue)
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = (Me.GroupMemberID.HasValue)
            If value = False Then
                ' Going through the GroupMemberID setter means the clear also raises its
                ' notifications and sets the modified flags.
                Me.GroupMemberID = Nothing
            End If
            Me.RaisePropertyChanged("GroupMemberID_IsChecked")
            Me.RaisePropertyChanged("GroupMemberID_Visible")
            Me.PropertyModified("GroupMemberID_IsChecked", bOldValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupMemberID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset reference is hidden only in View mode.
                            If GroupMemberID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("GroupMemberID")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("GroupMemberID_ToolTip", "Enter Group Member ID")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Short date text for LastNotification unless UserGetFormattedValue supplies one. An unset
    ''' date gives "".
    ''' </summary>
    Public ReadOnly Property LastNotification_Formatted As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetFormattedValue("LastNotification", sTmp) Then
            Else
                If LastNotification.HasValue Then
                    ' The format is a two-digit day, the UI culture's abbreviated month name and a
                    ' two-digit year, joined by hyphens; the month text therefore follows
                    ' CurrentUICulture.
                    sTmp = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastNotification)
                End If
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, null kept from the model; the lookup is read as Date? under key
    ''' "LastNotification".
    ''' </summary>
    <VSEditor("tblDiary", "LastNotification")>
    Public Overloads Property LastNotification As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf Me.ItemModel IsNot Nothing Then
                If Me.ItemModel.LastNotification.HasValue Then
                    Return Me.ItemModel.LastNotification
                Else
                    Return Nothing
                End If
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Date?)("LastNotification")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No null guard: Nothing clears the date. This setter notifies the formatted text and
            ' the visibility along with the value.
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As Date? = Me.ItemModel.LastNotification

                If Me.ChangePropertyValue(Me.ItemModel.LastNotification, value, "LastNotification") Then
                    Me.RaisePropertyChanged("LastNotification")
                    Me.RaisePropertyChanged("LastNotification_Formatted")
                    Me.RaisePropertyChanged("LastNotification_Visible")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("LastNotification", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property LastNotification_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("LastNotification", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Checkbox for LastNotification. Unlike the Guid checkboxes, checking also writes a value, so
    ''' the getter turns True at once.
    ''' </summary>
    Public Overloads Property LastNotification_IsChecked As Boolean
        Get
            Return (Me.LastNotification.HasValue)
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = (Me.LastNotification.HasValue)
            If value = False Then
                Me.LastNotification = Nothing
            Else
                ' Checking always overwrites with today's date at midnight (Date.Now.Date), even
                ' when a date was already set.
                Me.LastNotification = Date.Now.Date
            End If
            Me.RaisePropertyChanged("LastNotification_IsChecked")
            Me.RaisePropertyChanged("LastNotification_Visible")
            Me.PropertyModified("LastNotification_IsChecked", bOldValue, True)
        End Set
    End Property

    Public ReadOnly Property LastNotification_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' With no date, the field is hidden in View mode only.
                            If LastNotification.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastNotification_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("LastNotification")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("LastNotification_ToolTip", "Enter Last Notification")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Free-text location, up to 250 characters, with the same read precedence and Nothing-ignoring
    ''' setter as Description.
    ''' </summary>
    <VSEditor("tblDiary", "Location", MaxLength:=250)>
    Public Overloads Property Location As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Location Value)"
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.Location
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of String)("Location")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is discarded; "" is the way to blank the location.
            If value Is Nothing Then Return
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As String = Me.ItemModel.Location

                If Me.ChangePropertyValue(Me.ItemModel.Location, value, "Location") Then
                    Me.RaisePropertyChanged("Location")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Location", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property Location_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("Location", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both count as empty here, so in View mode a missing
                            ' location hides the field.
                            If Location = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Location_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("Location")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("Location_ToolTip", "Enter Location")
            End If
            Return sTmp
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag stored on the diary row, read from the lookup under key "MadeUp".
    ''' </summary>
    <VSEditor("tblDiary", "MadeUp")>
    Public Overloads Property MadeUp As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.ItemModel IsNot Nothing Then
                Return Me.ItemModel.MadeUp
            ElseIf Me.LKDiaryViewModel IsNot Nothing Then
                Return Me.LKDiaryViewModel.GetValue(Of Boolean)("MadeUp")
            Else
                ' Nothing converts to False for Boolean, so with no model and no lookup the flag
                ' reads as unset.
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            If Me.ItemModel IsNot Nothing Then
                Dim sOldValue As Boolean = Me.ItemModel.MadeUp

                ' Boolean has no null state, so every assignment reaches ChangePropertyValue and
                ' the modified flags.
                If Me.ChangePropertyValue(Me.ItemModel.MadeUp, value, "MadeUp") Then
                    Me.RaisePropertyChanged("MadeUp")
                End If

                Me.ItemModel.MarkAsModified()

                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("MadeUp", sOldValue, True)

            End If
        End Set
    End Property

    Public ReadOnly Property MadeUp_Label As String
        Get
            Dim sTmp As String = ""
            If Me.UserGetLabelDsc("MadeUp", sTmp) Then
            Else
                sTmp = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return sTmp
        End Get
    End Property

    Public ReadOnly Property MadeUp_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("MadeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Both view-mode branches return True: a False flag stays visible,
                            ' unlike empty text or a zero duration.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' User tooltip first; a null or empty result falls back to the localised "MadeUp_ToolTip".
    ''' </summary>
    Public ReadOnly Property MadeUp_ToolTip As String
        Get
            Dim sTmp As String = Me.UserDefinedToolTip("MadeUp")
            If sTmp = "" Then
                sTmp = XperiosLanguage.GetLanguageString("MadeUp_ToolTip", "Enter Made Up")
            End If
            Return sTmp
        End Get
    End Property
    #End Region

#End Region

#Region "User defined functions"

    #Region "Other funcs and subs"


    #End Region

#End Region

End Class
