' Wraps one member-request row model as a bindable list item. Each column is exposed as a
' property, with Label, Visible and ToolTip companions, and IsChecked or Formatted companions for
' the dates. Setters write through to ItemModel with ChangePropertyValue, raise change
' notifications, and flag the model, this item and an attached parent collection as modified
' before calling PropertyModified. The companions first ask user-code hooks (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip, UserGetFormattedValue) and fall back to defaults
' built here. The constructor links the item to its collection, but getters return data and
' setters act only once ItemModel has been assigned.
Imports Tortenix.Core.ViewModels
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core

#Region "View Models"

''' <summary>
''' Contains proprties and methods specific to managing the <see cref="ZendevioMemberRequest_SelectByGroupModel"/> class
''' </summary>
''' <remarks>
''' ItemGuidID : <see cref="ZendevioMemberRequest_SelectByGroupModel.ZendevioMemberRequest">ZendevioMemberRequest_SelectByGroupModel.ZendevioMemberRequest</see><br/>
''' ItemTypeDsc : ZendevioMemberRequest_SelectByGroups
''' </remarks>
Public Class ZendevioMemberRequest_SelectByGroupViewModel
    Inherits ListItemBaseViewModel

#Region " Data Model "

#Region " Property Template   "

    '''<summary>
    '''Retrieves or sets the current value for the GroupName attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioGroup", "GroupName", MaxLength:=100)>
    Public Property GroupName As String
        Get
            ' In design mode a fixed placeholder text is returned so a designer can render the
            ' field without any model; at run time the value always comes from ItemModel.
            If Bootstrapper.IsDesignMode Then Return "(GroupName Value)"
            ' The null-conditional makes a view model with no ItemModel yield Nothing instead of
            ' throwing. GroupName_Visible then treats this as empty, because VB compares a Nothing
            ' string as equal to "".
            Return ItemModel?.GroupName
        End Get
        Set(value As String)
            ' A Nothing value or a missing ItemModel turns the whole setter into a no-op: no
            ' notification, no modified flags and no PropertyModified call. A string column
            ' therefore can be replaced through this property, but never set to Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The previous value is captured before ChangePropertyValue writes the field,
                ' because PropertyModified needs it after the write to report what the value was.
                Dim OldValue = ItemModel.GroupName
                ' ChangePropertyValue gets the model field by reference and writes the new value
                ' into it; its Boolean result only decides whether the notification is raised, not
                ' whether the flags below are set.
                If ChangePropertyValue(ItemModel.GroupName, value, NameOf(GroupName)) Then
                    RaisePropertyChanged(NameOf(GroupName))
                End If
                ' These flag steps run even when ChangePropertyValue reports no change. Assigning
                ' the same value again still marks the model, this item and an attached parent
                ' collection as modified.
                ItemModel.MarkAsModified()
                ' Only an attached item touches ParentCollection. A detached item keeps the change
                ' to itself, even though it may still hold a collection reference.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' PropertyModified runs last, after every flag is set, passing the property name,
                ' the old value and True, so whatever it triggers already sees the new value
                ' stored in the model.
                PropertyModified(Of String)(NameOf(GroupName), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' UserGetLabelDsc fills mVal by reference and returns True when user code supplies a label.
    ''' Only when it returns False is the language lookup used, with "Group Name" passed as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property GroupName_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(GroupName), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(GroupName), "Group Name")
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' Visibility has three outcomes. User code may force Hide or Show. Under ShowIfHasValue the
    ''' field is hidden only in ViewRecord mode when it is empty, and is shown in every other mode
    ''' so it stays available for entry while editing.
    ''' </summary>
    Public ReadOnly Property GroupName_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(GroupName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        If GroupName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' mVal stays False, so any result from UserCodeCheckVisibility outside the three
            ' handled cases hides the field.
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' A non-empty UserDefinedToolTip result wins. Otherwise the tip is built from the raw property
    ''' name, giving "Enter GroupName", not from the translated label.
    ''' </summary>
    Public ReadOnly Property GroupName_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(GroupName))
            If mVal = "" Then mVal = "Enter " & NameOf(GroupName)
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the ProcessedByZendevioID attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioMemberRequest", "ProcessedByZendevioID")>
    Public Property ProcessedByZendevioID As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing model and a model whose column holds no value both return Nothing, so
            ' callers see a single empty state for both cases.
            If ItemModel IsNot Nothing AndAlso ItemModel.ProcessedByZendevioID IsNot Nothing Then
                Return ItemModel.ProcessedByZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Guid))
            ' Unlike the string setters, a Nothing value is accepted here because the property is
            ' a nullable Guid. Only a missing ItemModel stops the update.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ProcessedByZendevioID
                If ChangePropertyValue(ItemModel.ProcessedByZendevioID, value, NameOf(ProcessedByZendevioID)) Then
                    RaisePropertyChanged(NameOf(ProcessedByZendevioID))
                    ' ProcessedByZendevioID_Visible depends on whether this value is Nothing, so
                    ' it is re-raised together with the value itself.
                    RaisePropertyChanged(NameOf(ProcessedByZendevioID_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Nullable(Of Guid))(NameOf(ProcessedByZendevioID), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProcessedByZendevioID_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(ProcessedByZendevioID), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(ProcessedByZendevioID), "Processed By Zendevio ID")
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' IsChecked has no backing field: its getter is derived entirely from whether
    ''' ProcessedByZendevioID currently holds a value.
    ''' </summary>
    Public Property ProcessedByZendevioID_IsChecked() As Boolean
        Get
            Return ProcessedByZendevioID IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old checked state is read before any assignment, so PropertyModified below can
            ' report what the checkbox was before the toggle.
            Dim oldVal As Boolean = (ProcessedByZendevioID IsNot Nothing)
            If value = False Then
                ProcessedByZendevioID = Nothing
            Else
                ProcessedByZendevioID = Nothing
            End If
            ' The inner assignment already raises notifications for the value. These extra ones
            ' refresh the checkbox state and the visibility that depend on it.
            RaisePropertyChanged(NameOf(ProcessedByZendevioID_IsChecked))
            RaisePropertyChanged(NameOf(ProcessedByZendevioID_Visible))
            ' This reports the checkbox toggle under its own name. When a model is present, the
            ' assignment above also calls PropertyModified for the value, so one toggle can
            ' produce two PropertyModified calls.
            PropertyModified(Of Boolean)(NameOf(ProcessedByZendevioID_IsChecked), oldVal, True)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule as GroupName_Visible, with Nothing as the empty state: under
    ''' ShowIfHasValue in ViewRecord mode, a request with no value here hides the field.
    ''' </summary>
    Public ReadOnly Property ProcessedByZendevioID_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(ProcessedByZendevioID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        If ProcessedByZendevioID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' Built the same way as the other tooltips, e.g. "Enter ProcessedByZendevioID" when user code
    ''' supplies none.
    ''' </summary>
    Public ReadOnly Property ProcessedByZendevioID_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(ProcessedByZendevioID))
            If mVal = "" Then mVal = "Enter " & NameOf(ProcessedByZendevioID)
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the ProcessedDate attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioMemberRequest", "ProcessedDate")>
    Public Property ProcessedDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' As with ProcessedByZendevioID, a missing model and an unset date both come back as
            ' Nothing.
            If ItemModel IsNot Nothing AndAlso ItemModel.ProcessedDate IsNot Nothing Then
                Return ItemModel.ProcessedDate
            Else
                Return Nothing
            End If
        End Get
        Set(value As Nullable(Of Date))
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ProcessedDate
                ' ProcessedDate_Formatted and ProcessedDate_Visible are both derived from this
                ' value. Re-raising them keeps a bound formatted display and its visibility in
                ' step with the new date.
                If ChangePropertyValue(ItemModel.ProcessedDate, value, NameOf(ProcessedDate)) Then
                    RaisePropertyChanged(NameOf(ProcessedDate))
                    RaisePropertyChanged(NameOf(ProcessedDate_Formatted))
                    RaisePropertyChanged(NameOf(ProcessedDate_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Nullable(Of Date))(NameOf(ProcessedDate), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProcessedDate_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(ProcessedDate), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(ProcessedDate), "Processed Date")
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' Maps a checkbox onto the nullable date. Unchecking clears it to Nothing, and checking stamps
    ''' today's date.
    ''' </summary>
    Public Property ProcessedDate_IsChecked() As Boolean
        Get
            Return ProcessedDate IsNot Nothing
        End Get
        Set(value As Boolean)
            ' The old checked state is captured before the date is changed, so PropertyModified
            ' can report it afterwards.
            Dim oldVal As Boolean = (ProcessedDate IsNot Nothing)
            If value = False Then
                '''' UncheckValueSource: DefaultValue
                ProcessedDate = Nothing
            Else
                '''' CheckValueSource: Now
                ProcessedDate = Date.Now.Date
            End If
            RaisePropertyChanged(NameOf(ProcessedDate_IsChecked))
            RaisePropertyChanged(NameOf(ProcessedDate_Visible))
            ' As with ProcessedByZendevioID_IsChecked, this call comes on top of the one the
            ' ProcessedDate setter makes when a model is present.
            PropertyModified(Of Boolean)(NameOf(ProcessedDate_IsChecked), oldVal, True)
        End Set
    End Property

    ''' <summary>
    ''' Under ShowIfHasValue in ViewRecord mode, an unset ProcessedDate hides the field; in every
    ''' other mode it is shown.
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(ProcessedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        If ProcessedDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ProcessedDate_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(ProcessedDate))
            If mVal = "" Then mVal = "Enter " & NameOf(ProcessedDate)
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' A True result from UserGetFormattedValue supplies the text. Otherwise the date is rendered
    ''' in the current UI culture as day, abbreviated month and two-digit year; 5 March 2024 becomes
    ''' "05-Mar-24" in an English culture.
    ''' </summary>
    Public ReadOnly Property ProcessedDate_Formatted As String
        Get
            Dim mVal As String = ""
            If Not UserGetFormattedValue(NameOf(ProcessedDate), mVal) Then
                ' With no date, mVal stays "", so an unset ProcessedDate shows as blank text
                ' rather than as a formatted default.
                If ProcessedDate.HasValue Then mVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProcessedDate)
            End If
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the RequestDateTime attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioMemberRequest", "RequestDateTime")>
    Public Property RequestDateTime As DateTime
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' RequestDateTime is not nullable. With no model, the Nothing returned here becomes
            ' DateTime's default value, midnight on 1 January of year 1.
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequestDateTime
            Else
                Return Nothing
            End If
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.RequestDateTime
                ' DateTime is a structure, so every value is accepted; only a missing ItemModel
                ' skips the update.
                If ChangePropertyValue(ItemModel.RequestDateTime, value, NameOf(RequestDateTime)) Then
                    RaisePropertyChanged(NameOf(RequestDateTime))
                    ' The formatted text is derived from this value, so it is re-raised together
                    ' with it.
                    RaisePropertyChanged(NameOf(RequestDateTime_Formatted))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of DateTime)(NameOf(RequestDateTime), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RequestDateTime_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(RequestDateTime), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(RequestDateTime), "Request Date Time")
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' Because a DateTime can't be Nothing, ShowIfHasValue uses the type's default value as its
    ''' empty state. Only a request holding that default, or a view model with no model, is hidden
    ''' in ViewRecord mode.
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(RequestDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        ' In VB, comparing a DateTime with Nothing compares it with the default
                        ' value, so this is true only for 1 January of year 1 at midnight.
                        If RequestDateTime = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return mVal
        End Get
    End Property
    Public ReadOnly Property RequestDateTime_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(RequestDateTime))
            If mVal = "" Then mVal = "Enter " & NameOf(RequestDateTime)
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' There is no HasValue guard here, unlike ProcessedDate_Formatted. A default DateTime is
    ''' formatted as well, giving "01-Jan-01" in an English culture.
    ''' </summary>
    Public ReadOnly Property RequestDateTime_Formatted As String
        Get
            Dim mVal As String = ""
            If Not UserGetFormattedValue(NameOf(RequestDateTime), mVal) Then
                mVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", RequestDateTime)
            End If
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the RequestStatus attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioMemberRequest", "RequestStatus", MaxLength:=1)>
    Public Property RequestStatus As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestStatus Value)"
            Return ItemModel?.RequestStatus
        End Get
        Set(value As String)
            ' As with GroupName, a Nothing status is ignored, so this column can be replaced
            ' through the property but never cleared to Nothing.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.RequestStatus
                If ChangePropertyValue(ItemModel.RequestStatus, value, NameOf(RequestStatus)) Then
                    RaisePropertyChanged(NameOf(RequestStatus))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)(NameOf(RequestStatus), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property RequestStatus_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(RequestStatus), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(RequestStatus), "Request Status")
            Return mVal
        End Get
    End Property
    ''' <summary>
    ''' Same rule as GroupName_Visible: under ShowIfHasValue in ViewRecord mode, an empty or Nothing
    ''' status hides the field.
    ''' </summary>
    Public ReadOnly Property RequestStatus_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(RequestStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        If RequestStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return mVal
        End Get
    End Property
    Public ReadOnly Property RequestStatus_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(RequestStatus))
            If mVal = "" Then mVal = "Enter " & NameOf(RequestStatus)
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the ZendevioGroup attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioMemberRequest", "ZendevioGroup")>
    Public Property ZendevioGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model, Nothing is returned, which VB converts to Guid's default value
            ' because the property type is not nullable.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioGroup
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' A Guid can't be Nothing, so there is no value check here. Any assignment made while
            ' a model is present goes through the full flag sequence.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ZendevioGroup
                If ChangePropertyValue(ItemModel.ZendevioGroup, value, NameOf(ZendevioGroup)) Then
                    RaisePropertyChanged(NameOf(ZendevioGroup))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)(NameOf(ZendevioGroup), OldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' The default label text "Zendevio Group" is used only when user code returns no label of its
    ''' own.
    ''' </summary>
    Public ReadOnly Property ZendevioGroup_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioGroup), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(ZendevioGroup), "Zendevio Group")
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(ZendevioGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' As in the other Visible properties, an unhandled visibility result leaves mVal False
            ' and hides the field.
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioGroup_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(ZendevioGroup))
            If mVal = "" Then mVal = "Enter " & NameOf(ZendevioGroup)
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the ZendevioID attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioMemberRequest", "ZendevioID")>
    Public Property ZendevioID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same pattern as ZendevioGroup: with no model, this returns Guid's default value.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ZendevioID
                ' The assignment is stored only when a model exists, and the modified flags are
                ' set whether or not ChangePropertyValue reports a change.
                If ChangePropertyValue(ItemModel.ZendevioID, value, NameOf(ZendevioID)) Then
                    RaisePropertyChanged(NameOf(ZendevioID))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)(NameOf(ZendevioID), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim mVal As String = ""
            ' The fallback label text "Zendevio ID" is passed to the language lookup as its
            ' default.
            If Not UserGetLabelDsc(NameOf(ZendevioID), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(ZendevioID), "Zendevio ID")
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(ZendevioID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    ' As with ZendevioGroup, a Guid always has a value, so this field is shown
                    ' in every view mode unless user code hides it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioID_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(ZendevioID))
            If mVal = "" Then mVal = "Enter " & NameOf(ZendevioID)
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the ZendevioMemberRequest attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioMemberRequest", "ZendevioMemberRequest")>
    Public Property ZendevioMemberRequest As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The class remarks name ZendevioMemberRequest as the item's ItemGuidID. Like the
            ' other Guid columns, it returns the default Guid when no model is present.
            If ItemModel IsNot Nothing Then
                Return ItemModel.ZendevioMemberRequest
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ZendevioMemberRequest
                ' Changing this identifier goes through the same modified flags and
                ' PropertyModified call as any ordinary column.
                If ChangePropertyValue(ItemModel.ZendevioMemberRequest, value, NameOf(ZendevioMemberRequest)) Then
                    RaisePropertyChanged(NameOf(ZendevioMemberRequest))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)(NameOf(ZendevioMemberRequest), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioMemberRequest_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioMemberRequest), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(ZendevioMemberRequest), "Zendevio Member Request")
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioMemberRequest_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(ZendevioMemberRequest))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        ' The ShowIfHasValue branch has no empty test, so this field is hidden
                        ' only when user code says Hide or returns an unhandled result.
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioMemberRequest_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(ZendevioMemberRequest))
            If mVal = "" Then mVal = "Enter " & NameOf(ZendevioMemberRequest)
            Return mVal
        End Get
    End Property

    '''<summary>
    '''Retrieves or sets the current value for the ZendevioName attribute of the item or sub item.
    '''</summary>
    <VSEditor("tblZendevioContact", "ZendevioName", MaxLength:=50)>
    Public Property ZendevioName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ZendevioName Value)"
            ' The null-conditional gives Nothing without a model. ZendevioName_Visible then treats
            ' that as empty, the same as "".
            Return ItemModel?.ZendevioName
        End Get
        Set(value As String)
            ' A Nothing name is ignored, as with the other string columns, so the name can only be
            ' replaced through this property.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.ZendevioName
                If ChangePropertyValue(ItemModel.ZendevioName, value, NameOf(ZendevioName)) Then
                    RaisePropertyChanged(NameOf(ZendevioName))
                    ' ZendevioName_Visible depends on whether the name is empty, so it is
                    ' refreshed together with the value.
                    RaisePropertyChanged(NameOf(ZendevioName_Visible))
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old value captured before the write is reported here, after the
                ' notifications and flags.
                PropertyModified(Of String)(NameOf(ZendevioName), OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ZendevioName_Label As String
        Get
            Dim mVal As String = ""
            If Not UserGetLabelDsc(NameOf(ZendevioName), mVal) Then mVal = ZendevioLanguage.GetLanguageString(NameOf(ZendevioName), "Zendevio Name")
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioName_Visible As Boolean
        Get
            Dim mVal As Boolean = False
            Select Case UserCodeCheckVisibility(NameOf(ZendevioName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowIfHasValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewRecord Then
                        ' A Nothing name compares equal to "" in VB, so both hide the field in
                        ' ViewRecord mode under ShowIfHasValue.
                        If ZendevioName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return mVal
        End Get
    End Property
    Public ReadOnly Property ZendevioName_ToolTip As String
        Get
            Dim mVal As String = UserDefinedToolTip(NameOf(ZendevioName))
            If mVal = "" Then mVal = "Enter " & NameOf(ZendevioName)
            Return mVal
        End Get
    End Property
#End Region

#End Region

#Region " ViewModel Base code - DO NOT MODIFY "

    ''' <summary>
    ''' Narrows the base ParentListCollection with CType. A base collection of any other type throws
    ''' InvalidCastException, and it returns Nothing when no collection was set, as happens in
    ''' design mode.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As ZendevioMemberRequest_SelectByGroupViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, ZendevioMemberRequest_SelectByGroupViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Every property above reads and writes through this typed view of ItemModelBase, so assigning
    ''' a different model swaps all exposed column values at once.
    ''' </summary>
    Public Overloads Property ItemModel As ZendevioMemberRequest_SelectByGroupModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As ZendevioMemberRequest_SelectByGroupModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Both parent accessors use ?. on ParentCollection, so a view model with no collection yields
    ''' Nothing for them instead of throwing.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            Return ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return ParentCollection?.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' Order matters: the parent link and Attached are set, the item joins VmList when Attach is
    ''' True, ItemTypeDsc is set, and InitialiseViewModel runs last with the parent already known.
    ''' In design mode the parent link and list are skipped and Attached is not assigned.
    ''' </summary>
    Public Sub New(ParentCollection As ZendevioMemberRequest_SelectByGroupViewModelCollection, Attach As Boolean)
        If Not (Bootstrapper.IsDesignMode) Then
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' Me. is needed because the constructor parameter shadows the ParentCollection
                ' property. The typed property reads back the base value assigned just above, and
                ' the item is added to that collection's VmList.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set before InitialiseViewModel runs, and its text matches the ItemTypeDsc
        ' given in the class remarks.
        MyBase.ItemTypeDsc = "ZendevioMemberRequest_SelectByGroups"
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Builds a throwaway instance for designers, with a new empty collection and an empty model.
    ''' Because the getters check IsDesignMode first, they return their placeholders rather than the
    ''' empty model's values.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioMemberRequest_SelectByGroupViewModel_DesignMode As ZendevioMemberRequest_SelectByGroupViewModel
        Get
            Dim readingViewModel = New ZendevioMemberRequest_SelectByGroupViewModel(New ZendevioMemberRequest_SelectByGroupViewModelCollection(), True)
            Dim vItemModel = New ZendevioMemberRequest_SelectByGroupModel()
            ' The model is assigned through ItemModelBase only after construction, so
            ' InitialiseViewModel ran while no model was present.
            readingViewModel.ItemModelBase = vItemModel
            Return readingViewModel
        End Get
    End Property

#End Region

End Class

#End Region
