' Wraps one Diary_SelectOutstandingMakeUpSessionsModel row as a bindable list item, exposing each
' field through a value property plus companion _Label, _Visible and _ToolTip properties, with
' _Formatted and _IsChecked companions for some fields. Reads go straight to ItemModel, return
' fixed placeholders in design mode, and return the type's default when no model is set. Each
' field setter writes through ChangePropertyValue and raises change notifications. It then marks
' the model, this item and, when the item is attached, the parent collection as modified, and
' passes the old value to PropertyModified. The item reaches its container view models only
' through the parent collection it is given at construction.
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Public Class Diary_SelectOutstandingMakeUpSessionsViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Casts the base ParentListCollection to this item's collection type, so an
    ''' InvalidCastException results if the base holds a different collection type. The setters of
    ''' attached items dereference it to flag the collection as modified.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_SelectOutstandingMakeUpSessionsViewModelCollection
        Get
            Return DirectCast(Me.ParentListCollection, Diary_SelectOutstandingMakeUpSessionsViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base member, and both accessors go through ItemModelBase, so the base class and
    ''' this typed view always share one model object; reading it requires ItemModelBase to be
    ''' Nothing or a Diary_SelectOutstandingMakeUpSessionsModel.
    ''' </summary>
    Public Shadows Property ItemModel As Diary_SelectOutstandingMakeUpSessionsModel
        Get
            Return DirectCast(Me.ItemModelBase, Diary_SelectOutstandingMakeUpSessionsModel)
        End Get
        Set(value As Diary_SelectOutstandingMakeUpSessionsModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "ContactID")>
    Public Property ContactID As Nullable(Of Guid)
        Get
            ' In design mode a fixed placeholder is returned so designers can bind without a
            ' model.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' With a model present, the result always matches ItemModel.ContactID: the
                ' HasValue branch returns the value, and the other branch returns an empty
                ' Nullable. With no model the result is also an empty Nullable.
                If IsNothing(ItemModel) = False Then
                    If (ItemModel.ContactID.HasValue = True) Then
                        Return ItemModel.ContactID
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Nullable(Of Guid))
            If IsNothing(ItemModel) = False Then
                ' The old value is captured before ChangePropertyValue writes to the model,
                ' because it is later passed to PropertyModified.
                Dim OldValue = ItemModel.ContactID
                ' ContactID_Visible is raised together with ContactID because its SingleView rule
                ' depends on whether ContactID has a value.
                If ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                    Me.RaisePropertyChanged("ContactID")
                    Me.RaisePropertyChanged("ContactID_Visible")
                End If
                ' These modified flags are set whatever ChangePropertyValue returns, so assigning
                ' a value equal to the current one still marks the model, the item and the
                ' collection as modified; only the change notifications depend on the result.
                ItemModel.MarkAsModified()
                ' Only an attached item propagates its change to the collection's Modified flag; a
                ' detached item marks only itself and its model.
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The base receives the field name and the pre-change value, in addition to the
                ' modified flags set above.
                MyBase.PropertyModified("ContactID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="ContactID"><Label>Contact ID</Label><ToolTip>Enter ContactID</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim UserLabel As String = ""
            ' UserGetLabelDsc fills UserLabel by reference and reports whether a user label exists
            ' for this key. When it returns False, the language lookup is used with the field name
            ' as key and the second argument as fallback text.
            Dim HasUserLabel As Boolean = UserGetLabelDsc("ContactID", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return UserLabel
        End Get
    End Property

    ''' <summary>
    ''' Acts as a checkbox over the nullable ContactID: it is checked exactly when ContactID holds a
    ''' value.
    ''' </summary>
    Public Property ContactID_IsChecked As Boolean
        Get
            Return ContactID.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is recorded before any clearing so that PropertyModified receives
            ' the previous state.
            Dim temp_value As Boolean = Me.ContactID.HasValue
            ' Only unchecking has an effect: setting True leaves ContactID untouched, so the
            ' getter stays False until a value is assigned. For example, if ContactID holds a
            ' value and False is set, the ContactID setter runs with an empty value and marks
            ' everything modified, and PropertyModified is then called with True as the old state.
            If value = False Then
                ContactID = Nothing
            End If
            Me.RaisePropertyChanged("ContactID_IsChecked")
            Me.RaisePropertyChanged("ContactID_Visible")
            Me.PropertyModified("ContactID_IsChecked", temp_value, True)
        End Set
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' The user-level check decides first: UserHidden always hides the field and
            ' UserForcedVisible always shows it. Only UserDefault applies the view-mode rule
            ' below, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    ' In SingleView an empty field is hidden; in every other view mode the field
                    ' is shown even when it has no value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        If (Me.ContactID Is Nothing) Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' Any visibility result not listed above, including values added to the enum
                    ' later, hides the field.
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            ' A tooltip that UserDefinedToolTip returns as empty, or as Nothing (VB's = treats
            ' Nothing as ""), falls back to the fixed text.
            Dim UserToolTip As String = UserDefinedToolTip("ContactID")
            If UserToolTip = "" Then
                UserToolTip = "Enter ContactID"
            End If
            Return UserToolTip
        End Get
    End Property



    <VSEditor("tbldiary", "DiaryID")>
    Public Property DiaryID As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If IsNothing(ItemModel) = False Then
                    ' Returns the model's DiaryID directly. Without a model, the Return Nothing
                    ' below gives Guid.Empty, because Nothing in a Guid function is the type's
                    ' default value.
                    Return ItemModel.DiaryID
                End If
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no model, the setter does nothing at all: no value is stored, no notification
            ' is raised and nothing is marked modified.
            If IsNothing(ItemModel) = False Then
                Dim OldValue = ItemModel.DiaryID
                If ChangePropertyValue(ItemModel.DiaryID, value, "DiaryID") Then
                    Me.RaisePropertyChanged("DiaryID")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("DiaryID", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="DiaryID"><Label>Diary ID</Label><ToolTip>Enter DiaryID</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property DiaryID_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("DiaryID", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property DiaryID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    ' Both branches return True, so under UserDefault DiaryID is always visible,
                    ' unlike the fields whose SingleView rule hides empty values.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DiaryID_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("DiaryID")
            If UserToolTip = "" Then
                UserToolTip = "Enter DiaryID"
            End If
            Return UserToolTip
        End Get
    End Property


    <VSEditor("tbldiary", "Location", MaxLength:=250)>
    Public Property Location As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-time placeholder text lets a designer see where the string appears.
                Return "(Location Value)"
            Else
                If IsNothing(ItemModel) = False Then
                    Return ItemModel.Location
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' String setters ignore Nothing completely: assigning Nothing leaves the old value and
            ' every modified flag unchanged, so clearing the field requires assigning "".
            If IsNothing(value) = False Then
                If IsNothing(ItemModel) = False Then
                    Dim OldValue = ItemModel.Location
                    If ChangePropertyValue(ItemModel.Location, value, "Location") Then
                        Me.RaisePropertyChanged("Location")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    MyBase.PropertyModified("Location", OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="Location"><Label>Location</Label><ToolTip>Enter Location</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property Location_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("Location", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("Location", "Location")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property Location_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        If (Me.Location = "") Then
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

    Public ReadOnly Property Location_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Location")
            If UserToolTip = "" Then
                UserToolTip = "Enter Location"
            End If
            Return UserToolTip
        End Get
    End Property


    <VSEditor("tbldiary", "Owner")>
    Public Property Owner As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If IsNothing(ItemModel) = False Then
                    ' With no model, the Return Nothing below yields Guid.Empty.
                    Return ItemModel.Owner
                End If
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If IsNothing(ItemModel) = False Then
                Dim OldValue = ItemModel.Owner
                If ChangePropertyValue(ItemModel.Owner, value, "Owner") Then
                    Me.RaisePropertyChanged("Owner")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("Owner", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="Owner"><Label>Owner</Label><ToolTip>Enter Owner</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property Owner_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("Owner", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("Owner", "Owner")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    ' As with DiaryID, both branches return True, so Owner is never hidden under
                    ' UserDefault.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Owner")
            If UserToolTip = "" Then
                UserToolTip = "Enter Owner"
            End If
            Return UserToolTip
        End Get
    End Property


    <VSEditor("tbldiary", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' A design-time value of 1 is used so that the SingleView rule, which hides zero,
                ' still shows the field.
                Return 1
            Else
                If IsNothing(ItemModel) = False Then
                    Return ItemModel.SessionNo
                End If
                ' Nothing in an Integer function gives 0, so an item without a model reports
                ' SessionNo 0, which SessionNo_Visible treats as empty.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If IsNothing(ItemModel) = False Then
                Dim OldValue = ItemModel.SessionNo
                If ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") Then
                    Me.RaisePropertyChanged("SessionNo")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("SessionNo", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="SessionNo"><Label>Session No</Label><ToolTip>Enter SessionNo</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("SessionNo", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        If (Me.SessionNo = 0) Then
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
            Dim UserToolTip As String = UserDefinedToolTip("SessionNo")
            If UserToolTip = "" Then
                UserToolTip = "Enter SessionNo"
            End If
            Return UserToolTip
        End Get
    End Property


    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim UserValue As String = ""
            ' A user-supplied formatted value takes precedence. UserGetFormattedValue fills
            ' UserValue by reference and returns whether such a value exists.
            Dim HasFormatted As Boolean = UserGetFormattedValue("StartDateTime", UserValue)
            If HasFormatted = False Then
                ' The default format uses the current UI culture and produces a two-digit day, the
                ' culture's abbreviated month name and a two-digit year, separated by hyphens.
                ' This property reads StartDateTime, so it shares that getter's requirement that
                ' the model holds a date.
                UserValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return UserValue
        End Get
    End Property

    <VSEditor("tbldiary", "StartDateTime")>
    Public Property StartDateTime As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses this text under the current culture to produce the design-time
                ' date.
                Return CDate("01-Jan-2000")
            Else
                If IsNothing(ItemModel) = False Then
                    ' Reading .Value requires the model's nullable StartDateTime to hold a date;
                    ' an empty one raises InvalidOperationException instead of returning a
                    ' default.
                    Return ItemModel.StartDateTime.Value
                End If
                ' CDate(Nothing) is the default Date value, the same value StartDateTime_Visible
                ' compares against to treat the field as empty.
                Return CDate(Nothing)
            End If
        End Get
        Set(value As Date)
            If IsNothing(ItemModel) = False Then
                ' Capturing the old value has the same requirement as the getter: the model's
                ' StartDateTime must already hold a date before it can be replaced.
                Dim OldValue = ItemModel.StartDateTime.Value
                ' The model stores a nullable date, so the value is wrapped.
                ' StartDateTime_Formatted is raised with it because the formatted text is derived
                ' from this value.
                If ChangePropertyValue(ItemModel.StartDateTime, New Nullable(Of Date)(value), "StartDateTime") Then
                    Me.RaisePropertyChanged("StartDateTime")
                    Me.RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("StartDateTime", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="StartDateTime"><Label>Start Date Time</Label><ToolTip>Enter StartDateTime</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("StartDateTime", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        If (Me.StartDateTime = CDate(Nothing)) Then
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
            Dim UserToolTip As String = UserDefinedToolTip("StartDateTime")
            If UserToolTip = "" Then
                UserToolTip = "Enter StartDateTime"
            End If
            Return UserToolTip
        End Get
    End Property


    <VSEditor("tbldiary", "Subject", MaxLength:=250)>
    Public Property Subject As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design-time placeholder text for the subject.
                Return "(Subject Value)"
            Else
                If IsNothing(ItemModel) = False Then
                    Return ItemModel.Subject
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Like Location, a Nothing assignment is ignored, so blanking the subject needs "".
            If IsNothing(value) = False Then
                If IsNothing(ItemModel) = False Then
                    Dim OldValue = ItemModel.Subject
                    If ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
                        Me.RaisePropertyChanged("Subject")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    MyBase.PropertyModified("Subject", OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="Subject"><Label>Subject</Label><ToolTip>Enter Subject</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("Subject", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        If (Me.Subject = "") Then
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

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("Subject")
            If UserToolTip = "" Then
                UserToolTip = "Enter Subject"
            End If
            Return UserToolTip
        End Get
    End Property


    <VSEditor("tblTaskResult", "TaskResult")>
    Public Property TaskResult As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If IsNothing(ItemModel) = False Then
                    ' Without a model, the Return Nothing below yields Guid.Empty.
                    Return ItemModel.TaskResult
                End If
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If IsNothing(ItemModel) = False Then
                Dim OldValue = ItemModel.TaskResult
                If ChangePropertyValue(ItemModel.TaskResult, value, "TaskResult") Then
                    Me.RaisePropertyChanged("TaskResult")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached = True Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                MyBase.PropertyModified("TaskResult", OldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="TaskResult"><Label>Task Result</Label><ToolTip>Enter TaskResult</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("TaskResult", UserLabel)
            If HasUserLabel = False Then
                UserLabel = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    ' Both branches return True, so TaskResult stays visible under UserDefault
                    ' regardless of view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        Return True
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
            Dim UserToolTip As String = UserDefinedToolTip("TaskResult")
            If UserToolTip = "" Then
                UserToolTip = "Enter TaskResult"
            End If
            Return UserToolTip
        End Get
    End Property


    <VSEditor("tblTaskResult", "TaskResultDsc", MaxLength:=30)>
    Public Property TaskResultDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TaskResultDsc Value)"
            Else
                If IsNothing(ItemModel) = False Then
                    Return ItemModel.TaskResultDsc
                End If
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Nothing assignments are dropped here too, leaving the value and the modified flags
            ' unchanged.
            If IsNothing(value) = False Then
                If IsNothing(ItemModel) = False Then
                    Dim OldValue = ItemModel.TaskResultDsc
                    If ChangePropertyValue(ItemModel.TaskResultDsc, value, "TaskResultDsc") Then
                        Me.RaisePropertyChanged("TaskResultDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    End If
                    Me.Modified = True
                    MyBase.PropertyModified("TaskResultDsc", OldValue, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    '''<ViewModelProperty DscKey="TaskResultDsc"><Label>Task Result</Label><ToolTip>Enter TaskResultDsc</ToolTip></ViewModelProperty>'''
    ''' </summary>
    Public ReadOnly Property TaskResultDsc_Label As String
        Get
            Dim UserLabel As String = ""
            Dim HasUserLabel As Boolean = UserGetLabelDsc("TaskResultDsc", UserLabel)
            If HasUserLabel = False Then
                ' The fallback text is the same as TaskResult_Label's, but the lookup key differs,
                ' so the two labels are resolved independently.
                UserLabel = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
            End If
            Return UserLabel
        End Get
    End Property

    Public ReadOnly Property TaskResultDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TaskResultDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.UserForcedVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserDefault                '   No additional requirements
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.SingleView Then
                        '   user checks
                        If (Me.TaskResultDsc = "") Then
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

    Public ReadOnly Property TaskResultDsc_ToolTip As String
        Get
            Dim UserToolTip As String = UserDefinedToolTip("TaskResultDsc")
            If UserToolTip = "" Then
                UserToolTip = "Enter TaskResultDsc"
            End If
            Return UserToolTip
        End Get
    End Property

    ''' <summary>
    ''' Reaches the updateable parent only through the collection, and returns Nothing rather than
    ''' failing when the item has no collection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property


    ''' <summary>
    ''' Follows the same delegation as ParentUpdateableViewModel, but for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property


    ''' <summary>
    ''' Attach controls whether the item joins its collection's VmList and whether its setters flag
    ''' the collection as modified.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectOutstandingMakeUpSessionsViewModelCollection, Attach As Boolean)
        ' In design mode the collection link and the attachment are skipped entirely, so Attached
        ' keeps its default and ParentCollection is not set by this constructor.
        If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach = True Then
                ' An attached item adds itself to VmList during construction, so constructing the
                ' same item as attached twice is not possible; a detached item is built without
                ' being listed.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        Me.ItemTypeDsc = "Diary_SelectOutstandingMakeUpSessionss"

        ' These calls run after the parent link and the attachment are set, but before any model
        ' is assigned, so ItemModel is Nothing while they execute.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a design-time instance backed by a fresh, empty collection and a new blank model.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectOutstandingMakeUpSessionsViewModel_DesignMode As Diary_SelectOutstandingMakeUpSessionsViewModel
        Get
            ' In design mode the constructor ignores both the new collection and the True flag.
            ' Outside design mode the new item is added to that fresh collection's VmList.
            Dim NewVM As New Diary_SelectOutstandingMakeUpSessionsViewModel(New Diary_SelectOutstandingMakeUpSessionsViewModelCollection, True)
            Dim Model As New Diary_SelectOutstandingMakeUpSessionsModel
            ' The model is attached only after construction, which is why field getters reached
            ' during construction see no model.
            NewVM.ItemModelBase = Model
            Return NewVM
        End Get
    End Property

End Class
