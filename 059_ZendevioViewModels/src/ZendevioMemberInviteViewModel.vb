' Wraps one member-invite model record and exposes each of its columns as a bindable property,
' with companion _Formatted, _Label, _Visible, _ToolTip and, for two nullable columns, _IsChecked
' properties for the UI. Each column setter writes into ItemModel through ChangePropertyValue,
' raises notifications for the properties that derive from it, flags the model, this view model
' and, when attached, the parent collection as modified, and reports the old value through
' PropertyModified. Each companion property first asks a user-code hook and falls back to a
' built-in default. GetItemAsync loads the record through the data proxy and SaveDataAsync writes
' it back between before and after user-code hooks. The constructor needs a parent collection
' whenever Attach is True, because it adds itself to that collection's VmList.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.Collections.ObjectModel
Imports System.ComponentModel.DataAnnotations

Partial Public Class ZendevioMemberInviteViewModel
    Inherits ListModifyItemBaseViewModel
#Region "    Class Specific Declarations"

    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast yields Nothing when no collection is
    ''' set and throws InvalidCastException if the base holds a collection of another type.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As ZendevioMemberInviteViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, ZendevioMemberInviteViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, so the base and this property share one stored model.
    ''' Assigning it raises no notifications by itself, which is why GetItemAsync raises a blanket
    ''' PropertyChanged after assigning a loaded model.
    ''' </summary>
    Public Shadows Property ItemModel As Zendevio.Models.ZendevioMemberInviteModel
        Get
            Return DirectCast(MyBase.ItemModelBase, Models.ZendevioMemberInviteModel)
        End Get
        Set(value As Zendevio.Models.ZendevioMemberInviteModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' A user hook may supply the text through the ByRef LS. Otherwise the date is formatted with
    ''' the current UI culture as a two-digit day, the culture's abbreviated month name and a
    ''' two-digit year. There is no empty case here, because the underlying property is a
    ''' non-nullable DateTime.
    ''' </summary>
    Public ReadOnly Property InviteDateTime_Formatted As String
        Get
            Dim LS As String = ""
            If Me.UserGetFormattedValue(NameOf(InviteDateTime), LS) = False Then
                LS = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDateTime)
            End If
            Return LS
        End Get
    End Property

    <VSEditor("tblZendevioMemberInvite", "InviteDateTime")>
    Public Property InviteDateTime As DateTime
        Get
            ' In design mode the string literal is converted implicitly to a DateTime, so
            ' designers get a fixed date without any model loaded.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            If ItemModel Is Nothing Then
                ' Returning Nothing from a DateTime property gives DateTime.MinValue.
                ' InviteDateTime_Visible treats that value as unset.
                Return Nothing
            Else
                Return ItemModel.InviteDateTime
            End If
        End Get
        Set(value As DateTime)
            ' Writes are silently dropped while no model is loaded, and none of the modified flags
            ' change.
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue is handed the model field,
                ' so PropertyModified still receives the prior value after the field is
                ' overwritten.
                Dim currentValue As DateTime = ItemModel.InviteDateTime
                ' Notifications fire only when ChangePropertyValue reports a change.
                ' InviteDateTime_Formatted is raised as well because its text derives from this
                ' value.
                If Me.ChangePropertyValue(ItemModel.InviteDateTime, value, NameOf(InviteDateTime)) = True Then
                    RaisePropertyChanged(NameOf(InviteDateTime))
                    RaisePropertyChanged(NameOf(InviteDateTime_Formatted))
                End If
                ' These flags sit outside the changed check, so every set marks the model, this
                ' item and an attached parent as modified, even when it repeats the current value.
                ItemModel.MarkAsModified()
                ' Only an attached item pushes the flag up to its parent collection. An unattached
                ' item leaves the collection's state alone.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The name and the pre-change value go to the base bookkeeping on every set,
                ' whether or not the value actually changed.
                PropertyModified(NameOf(InviteDateTime), currentValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A label from user code, returned through the ByRef UserLabel, wins. Otherwise
    ''' ZendevioLanguage is asked for a string keyed by the property name, with the English text as
    ''' its default.
    ''' </summary>
    Public ReadOnly Property InviteDateTime_Label As String
        Get
            Dim UserLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(InviteDateTime), UserLabel) = False Then
                Return ZendevioLanguage.GetLanguageString(NameOf(InviteDateTime), "Invite Date Time")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property InviteDateTime_Visible As Boolean
        Get
            ' User code decides first: Hide returns False and Show returns True. Under Default,
            ' Insert mode hides the field while it holds no date, and every other mode shows it.
            ' Any unexpected enum value hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(InviteDateTime))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Insert Then
                        ' Comparing a DateTime with Nothing tests for DateTime.MinValue, which is
                        ' also what the getter returns when no model is loaded.
                        If InviteDateTime = Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InviteDateTime_ToolTip As String
        Get
            ' Nothing compares equal to "" in Visual Basic, so both a missing and an empty user
            ' tooltip fall back to the fixed English text.
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(InviteDateTime))
            If ToolTip = "" Then
                ToolTip = "Enter InviteDateTime"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblZendevioMemberInvite", "InvitedByZendevioID")>
    Public Property InvitedByZendevioID As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal, so designers never touch a
            ' model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                ' The Guid is unwrapped with .Value and then re-wrapped by the nullable return
                ' type. The result is Nothing when either the model or the field is absent.
                If ItemModel.InvitedByZendevioID Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.InvitedByZendevioID.Value
                End If
            End If
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim currentValue As Guid? = ItemModel.InvitedByZendevioID
                ' InvitedByZendevioID_Visible is raised too, because in Insert mode its result
                ' depends on whether this value is Nothing. InvitedByZendevioID_IsChecked is
                ' raised only by its own setter.
                If Me.ChangePropertyValue(ItemModel.InvitedByZendevioID, value, NameOf(InvitedByZendevioID)) = True Then
                    RaisePropertyChanged(NameOf(InvitedByZendevioID))
                    RaisePropertyChanged(NameOf(InvitedByZendevioID_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(InvitedByZendevioID), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InvitedByZendevioID_Label As String
        Get
            Dim UserLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(InvitedByZendevioID), UserLabel) = False Then
                Return ZendevioLanguage.GetLanguageString(NameOf(InvitedByZendevioID), "Invited By Zendevio ID")
            End If
            Return UserLabel
        End Get
    End Property

    ''' <summary>
    ''' The getter reports whether an ID is present. Unchecking clears the ID through the
    ''' InvitedByZendevioID setter, so all modified flags and notifications run. Checking assigns
    ''' nothing, because the Else branch is empty, so the ID stays as it is.
    ''' </summary>
    Public Property InvitedByZendevioID_IsChecked As Boolean
        Get
            Return InvitedByZendevioID IsNot Nothing
        End Get
        Set(IsChecked As Boolean)
            ' The previous checked state is captured before any change, so PropertyModified gets
            ' the old state.
            Dim currentValue As Boolean = (InvitedByZendevioID IsNot Nothing)

            If IsChecked = False Then
                Dim value As Guid? = Nothing
                InvitedByZendevioID = value
            Else
            End If
            RaisePropertyChanged(NameOf(InvitedByZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(InvitedByZendevioID_Visible))
            ' This is reported under the IsChecked name. When unchecking, the nested setter has
            ' already reported an InvitedByZendevioID entry as well.
            PropertyModified(NameOf(InvitedByZendevioID_IsChecked), currentValue, True)
        End Set
    End Property

    Public ReadOnly Property InvitedByZendevioID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InvitedByZendevioID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Insert Then
                        If InvitedByZendevioID Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InvitedByZendevioID_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(InvitedByZendevioID))
            If ToolTip = "" Then
                ToolTip = "Enter InvitedByZendevioID"
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property InviteStatus_Formatted As String
        Get
            Dim LS As String = ""
            If Me.UserGetFormattedValue(NameOf(InviteStatus), LS) = False Then
                ' The Select branches return directly and bypass LS. An unknown code gives an
                ' empty string. These display texts are fixed English, unlike the labels, which go
                ' through ZendevioLanguage.
                If InviteStatus Is Nothing Then
                    LS = ""
                Else
                    ' Tracing two values: "N" returns "New Invite", and "X" falls to Case Else and
                    ' returns an empty string.
                    Select Case InviteStatus
                        Case "A"
                            Return "Accepted"
                        Case "N"
                            Return "New Invite"
                        Case "R"
                            Return "Rejected"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return LS
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter status codes that InviteStatus_Formatted translates.
    ''' </summary>
    <VSEditor("tblZendevioMemberInvite", "InviteStatus", MaxLength:=1)>
    Public Property InviteStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.InviteStatus
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored before any flag is touched, so the status cannot be
            ' cleared to Nothing through this setter. An empty string is still accepted.
            If value Is Nothing Then Return
            If ItemModel IsNot Nothing Then
                Dim currentValue As String = ItemModel.InviteStatus
                If Me.ChangePropertyValue(ItemModel.InviteStatus, value, NameOf(InviteStatus)) = True Then
                    RaisePropertyChanged(NameOf(InviteStatus))
                    ' InviteStatus_Formatted is raised because its text is mapped from this code.
                    RaisePropertyChanged(NameOf(InviteStatus_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(InviteStatus), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InviteStatus_Label As String
        Get
            Dim UserLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(InviteStatus), UserLabel) = False Then
                Return ZendevioLanguage.GetLanguageString(NameOf(InviteStatus), "Invite Status")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property InviteStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(InviteStatus))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Insert Then
                        ' Nothing equals "" in Visual Basic string comparison, so in Insert mode
                        ' the field is hidden both when no model is loaded and when the status is
                        ' empty.
                        If InviteStatus = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InviteStatus_Accepted_Visible As Boolean
        Get
            ' Visibility for the Accepted choice is keyed by a composite name rather than a
            ' property. Under Default it is always shown, with no view-mode check.
            Select Case Me.UserCodeCheckVisibility("InviteStatus_Accepted")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InviteStatus_NewInvite_Visible As Boolean
        Get
            ' Works like InviteStatus_Accepted_Visible, but for the New Invite choice under its
            ' own hook key.
            Select Case Me.UserCodeCheckVisibility("InviteStatus_NewInvite")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property InviteStatus_Rejected_Visible As Boolean
        Get
            ' Works like InviteStatus_Accepted_Visible, but for the Rejected choice under its own
            ' hook key.
            Select Case Me.UserCodeCheckVisibility("InviteStatus_Rejected")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InviteStatus_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(InviteStatus))
            If ToolTip = "" Then
                ToolTip = "Enter InviteStatus"
            End If
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property ProcessedDate_Formatted As String
        Get
            Dim LS As String = ""
            If Me.UserGetFormattedValue(NameOf(ProcessedDate), LS) = False Then
                ' A nullable date with no value leaves LS empty, so an unset date displays as
                ' blank rather than as a minimum date.
                If ProcessedDate IsNot Nothing Then
                    ' A nullable holding a value is boxed as its DateTime, so the same day, month
                    ' and year format as InviteDateTime_Formatted applies.
                    LS = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
                End If
            End If
            Return LS
        End Get
    End Property

    <VSEditor("tblZendevioMemberInvite", "ProcessedDate")>
    Public Property ProcessedDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then
                ' As with InviteDateTime, the string is converted implicitly, here to the nullable
                ' DateTime.
                Return "01-Jan-2000"
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                If ItemModel.ProcessedDate Is Nothing Then
                    Return Nothing
                Else
                    Return ItemModel.ProcessedDate.Value
                End If
            End If
        End Get
        Set(value As DateTime?)
            If ItemModel IsNot Nothing Then
                Dim currentValue As DateTime? = ItemModel.ProcessedDate
                ' Three notifications follow a change: the value, its formatted text, and the
                ' visibility that depends on whether the date is Nothing.
                If Me.ChangePropertyValue(ItemModel.ProcessedDate, value, NameOf(ProcessedDate)) = True Then
                    RaisePropertyChanged(NameOf(ProcessedDate))
                    RaisePropertyChanged(NameOf(ProcessedDate_Formatted))
                    RaisePropertyChanged(NameOf(ProcessedDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(ProcessedDate), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ProcessedDate_Label As String
        Get
            Dim UserLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ProcessedDate), UserLabel) = False Then
                Return ZendevioLanguage.GetLanguageString(NameOf(ProcessedDate), "Processed Date")
            End If
            Return UserLabel
        End Get
    End Property

    ''' <summary>
    ''' Checking always sets the date to today at midnight from the local clock, and it overwrites
    ''' an existing date even when the box was already checked. Unchecking clears the date. Both
    ''' paths go through the ProcessedDate setter, so the modified flags and the PropertyModified
    ''' entry for ProcessedDate are recorded too.
    ''' </summary>
    Public Property ProcessedDate_IsChecked As Boolean
        Get
            Return ProcessedDate IsNot Nothing
        End Get
        Set(IsChecked As Boolean)
            Dim currentValue As Boolean = (ProcessedDate IsNot Nothing)

            If IsChecked = False Then
                Dim value As DateTime? = Nothing
                ProcessedDate = value
            Else
                ProcessedDate = DateTime.Now.Date
            End If
            RaisePropertyChanged(NameOf(ProcessedDate_IsChecked))
            RaisePropertyChanged(NameOf(ProcessedDate_Visible))
            PropertyModified(NameOf(ProcessedDate_IsChecked), currentValue, True)
        End Set
    End Property

    Public ReadOnly Property ProcessedDate_Visible As Boolean
        Get
            ' Follows the same rule as InviteDateTime_Visible, except that emptiness means the
            ' nullable date is Nothing.
            Select Case Me.UserCodeCheckVisibility(NameOf(ProcessedDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Insert Then
                        If ProcessedDate Is Nothing Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ProcessedDate_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(ProcessedDate))
            If ToolTip = "" Then
                ToolTip = "Enter ProcessedDate"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblZendevioMemberInvite", "ZendevioGroup")>
    Public Property ZendevioGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then
                ' Returning Nothing from a non-nullable Guid property yields the Guid default
                ' value rather than a null reference.
                Return Nothing
            Else
                Return ItemModel.ZendevioGroup
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim currentValue As Guid = ItemModel.ZendevioGroup
                ' Only the value itself is notified, because no companion property of this column
                ' derives from it.
                If Me.ChangePropertyValue(ItemModel.ZendevioGroup, value, NameOf(ZendevioGroup)) = True Then
                    RaisePropertyChanged(NameOf(ZendevioGroup))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(ZendevioGroup), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim UserLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ZendevioGroup), UserLabel) = False Then
                Return ZendevioLanguage.GetLanguageString(NameOf(ZendevioGroup), "Zendevio Group")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            ' Under Default this field is shown in every view mode, because both arms of the inner
            ' Select fall through to Return True.
            Select Case Me.UserCodeCheckVisibility(NameOf(ZendevioGroup))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Insert
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(ZendevioGroup))
            If ToolTip = "" Then
                ToolTip = "Enter ZendevioGroup"
            End If
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblZendevioMemberInvite", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.ZendevioID
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim currentValue As Guid = ItemModel.ZendevioID
                If Me.ChangePropertyValue(ItemModel.ZendevioID, value, NameOf(ZendevioID)) = True Then
                    RaisePropertyChanged(NameOf(ZendevioID))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(ZendevioID), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim UserLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ZendevioID), UserLabel) = False Then
                Return ZendevioLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            ' Follows the same rule as ZendevioGroup_Visible: hooks may hide or show the field,
            ' and Default always shows it.
            Select Case Me.UserCodeCheckVisibility(NameOf(ZendevioID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Insert
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(ZendevioID))
            If ToolTip = "" Then
                ToolTip = "Enter ZendevioID"
            End If
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' This value is the key that the parameterless GetItemAsync passes to the proxy to reload the
    ''' record.
    ''' </summary>
    <VSEditor("tblZendevioMemberInvite", "ZendevioMemberInvite")>
    Public Property ZendevioMemberInvite As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel Is Nothing Then
                Return Nothing
            Else
                Return ItemModel.ZendevioMemberInvite
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim currentValue As Guid = ItemModel.ZendevioMemberInvite
                ' Changing the key marks the record modified like any other column. The new key is
                ' then used by the next reload.
                If Me.ChangePropertyValue(ItemModel.ZendevioMemberInvite, value, NameOf(ZendevioMemberInvite)) = True Then
                    RaisePropertyChanged(NameOf(ZendevioMemberInvite))
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(NameOf(ZendevioMemberInvite), currentValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ZendevioMemberInvite_Label As String
        Get
            Dim UserLabel As String = ""
            If Me.UserGetLabelDsc(NameOf(ZendevioMemberInvite), UserLabel) = False Then
                Return ZendevioLanguage.GetLanguageString(NameOf(ZendevioMemberInvite), "Zendevio Member Invite")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property ZendevioMemberInvite_Visible As Boolean
        Get
            ' Follows the same rule as ZendevioGroup_Visible: Default shows the key field in every
            ' view mode.
            Select Case Me.UserCodeCheckVisibility(NameOf(ZendevioMemberInvite))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Insert
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ZendevioMemberInvite_ToolTip As String
        Get
            Dim ToolTip As String = Me.UserDefinedToolTip(NameOf(ZendevioMemberInvite))
            If ToolTip = "" Then
                ToolTip = "Enter ZendevioMemberInvite"
            End If
            Return ToolTip
        End Get
    End Property

#End Region

#Region "    Constructors"

    ''' <summary>
    ''' Delegates to the parent collection and returns Nothing when the item has no collection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, but for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then Return Nothing
            Return Me.ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' All state is assigned before the item joins VmList, and InitialiseViewModel and
    ''' DefineMenuToolBar run last, so they see a fully assigned instance.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioMemberInviteViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = True)

        MyBase.New()

        Me.ParentListCollection = ParentCollection
        MyBase.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Attach requires a non-Nothing ParentCollection. Otherwise this line throws
        ' NullReferenceException.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "ZendevioMemberInvites"
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds an attached instance inside a new empty collection. It then assigns a fresh empty
    ''' model after construction, because the constructor was given Nothing. The assignment raises
    ''' no notifications.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioMemberInviteViewModel_DesignMode As ZendevioMemberInviteViewModel
        Get
            Dim P As New ZendevioMemberInviteViewModel(ParentCollection:=New ZendevioMemberInviteViewModelCollection, Attach:=True, ItemModel:=Nothing, LKViewModel:=Nothing, ComplexViewModel:=True)
            Dim M As New Zendevio.Models.ZendevioMemberInviteModel
            P.ItemModelBase = M
            Return P
        End Get
    End Property

#Region "Server Access functions"

    ''' <summary>
    ''' The server is contacted only when no model is loaded. Otherwise a new ServerReplyContext is
    ''' returned and the current model is kept untouched.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)

        If Me.ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Reloads using the key currently held in ZendevioMemberInvite and passes the dependants mask
    ''' through unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)

        Return Await GetItemAsync(Me.ZendevioMemberInvite, IncludeDependantsMask)

    End Function
    ''' <summary>
    ''' Nothing happens unless UpdateRequiredAsync agrees, and in that case a new reply is returned
    ''' with the model unchanged. A standalone item with no parent collection loads its own lookups.
    ''' On a proxy failure the failed context is returned and the current model is kept.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = Nothing) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        'check the required lookups are loaded into the collection
        If Await UpdateRequiredAsync() Then
            If ParentCollection Is Nothing Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            BeforeGetItem()
            Dim SRC As ServerModelReplyContext(Of Zendevio.Models.ZendevioMemberInviteModel) = Await New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster).GetZendevioMemberInviteAsync(ID)
            If SRC.Success = True Then
                If SRC.Model Is Nothing Then
                    ' A successful call with no model is turned into a failure. For example, an
                    ' unknown ID returns Success False and an ErrorContext whose message includes
                    ' that ID.
                    SRC.ResultInformation = ""
                    SRC.Success = False
                    SRC.ErrorContext = New ErrorContext($"ZendevioMemberInvite with ID {ID} not found", "", "")
                    Return SRC.ToServerReplyContext
                Else
                    ' The model is assigned before LoadLinkedTablesAsync and AfterGetItemAsync, so
                    ' both see the newly loaded record. The result of LoadLinkedTablesAsync is
                    ' discarded.
                    Me.ItemModel = SRC.Model
                    Await LoadLinkedTablesAsync()

                    'this line must be executed after the model is loaded
                    Await AfterGetItemAsync()

                    ' An empty property name tells WPF-style binding that every property changed,
                    ' which covers the model assignment that raised nothing by itself.
                    Me.RaisePropertyChanged("") 'force update to all properties
                    ' Modified is cleared last, so the loaded record starts unmodified whatever
                    ' the hooks above did.
                    Me.Modified = False
                End If
            End If
            Return SRC.ToServerReplyContext
        End If
        Return New ServerReplyContext
    End Function


    'load any linked tables
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        'get any required lookups
        Return Await Task(Of ServerReplyContext).FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "    Save Data Functions"

    ''' <summary>
    ''' Runs three stages, and each runs only if the previous one succeeded: the before hook, the
    ''' proxy update of ItemModel, and the after hook. The first failing context is returned as it
    ''' is. Modified is cleared only when all three succeed, and the parent collection's flag is not
    ''' touched here.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim SRC As Tortenix.Xperios.Core.ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If SRC.Success = True Then
            SRC = Await New Zendevio.DataProxy.ZendevioMemberInviteProxy(Me.UseMaster).UpdateZendevioMemberInviteAsync(Me.ItemModel)
            If SRC.Success = True Then
                SRC = Await Me.AfterUpdateUserCodeAsync()
                If SRC.Success = True Then
                    Me.Modified = False
                End If
            End If
        End If
        Return SRC
    End Function

#End Region

#End Region

#Region "    Lookup Linked Load Functions"

    ''' <summary>
    ''' No lookups are needed, so this marks them loaded and reports True at once.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        LookupsLoaded = True
        Return Await Task(Of Boolean).FromResult(True)
    End Function

    ''' <summary>
    ''' No linked tables exist, so this returns a new empty reply context without any server call.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task(Of ServerReplyContext).FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
