' Exposes one row of a diary task-results list as a bindable view model over a
' Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel held in the base class's
' ItemModelBase. Each data property reads from the model, or returns fixed sample values in design
' mode. Each setter writes through ChangePropertyValue, marks the model and this item modified,
' flags the parent collection when attached, and reports the old value through PropertyModified.
' Each property has Label, Visible and ToolTip companions: they ask the user-customisation hooks
' first and fall back to built-in defaults. The constructor must link the parent collection before
' InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel
    Inherits ListItemBaseViewModel

#Region " Standard Code for any ListItemBaseViewModel "

    ''' <summary>
    ''' Returns the base class's untyped ParentListCollection as this item's collection type. The
    ''' constructor leaves it unassigned in design mode, so callers must allow for Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of ItemModelBase; every data property below reads and writes through it and
    ''' treats Nothing as "no row loaded".
    ''' </summary>
    Public Property ItemModel() As Xperios.Models.Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel
        Get
            Return ItemModelBase
        End Get
        Set(Value As Xperios.Models.Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel)
            ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes the request up to the owning collection, and yields Nothing instead of throwing when
    ''' the item has no parent collection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            Dim ReturnValue As IUpdateableViewModel
            If ParentCollection Is Nothing Then
                ReturnValue = Nothing
            Else
                ReturnValue = ParentCollection.ParentUpdateableViewModel
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Same null-guarded delegation as ParentUpdateableViewModel, but for the container view model
    ''' the collection exposes.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Dim ReturnValue As IContainerViewModel
            If ParentCollection Is Nothing Then
                ReturnValue = Nothing
            Else
                ReturnValue = ParentCollection.ParentContainerViewModel
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Attach decides whether the item joins ParentCollection.VmList and, through the Attached
    ''' flag, whether later edits mark that collection Modified.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModelCollection, Attach As Boolean)

        ' In design mode no parent link is made, so Attached keeps its default and the item is
        ' never added to any list.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' When Attach is False, the item still knows its parent but is not listed in VmList,
            ' and edits do not mark the parent collection Modified.
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "Diary_SelectTaskResultsByActivityPlanYearAcademicYearTerms"

        ' Complete ViewModel initialisation
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Builds an item with an empty model for designer previews. It creates its own fresh
    ''' collection, so nothing else shares that parent.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel_DesignMode As Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel
        Get
            Dim NewItem As New Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModel(New Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermViewModelCollection, True)
            Dim NewModel As New Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel
            NewItem.ItemModelBase = NewModel
            Return NewItem
        End Get
    End Property

#End Region

#Region "ColourHex Property"

    ''' <summary>
    ''' Unlike the tblDiary-bound properties below, the first attribute argument is empty here;
    ''' MaxLength limits editor input to 9 characters.
    ''' </summary>
    <VSEditor("", "ColourHex", MaxLength:=9)>
    Public Property ColourHex As String
        Get
            Dim ReturnValue As String
            ' Design mode shows a readable placeholder instead of touching a model that has not
            ' been loaded.
            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(ColourHex Value)"
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.ColourHex
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As String)
            ' A Nothing value is ignored entirely, so this setter cannot clear the field to
            ' Nothing; assigning "" does go through.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the value
                ' from before the edit.
                Dim OldValue As String = ItemModel.ColourHex
                ' PropertyChanged is raised only when ChangePropertyValue returns True, but the
                ' modified flags and PropertyModified below run even when it returns False.
                If ChangePropertyValue(ItemModel.ColourHex, value, "ColourHex") Then
                    RaisePropertyChanged("ColourHex")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ' Propagates the dirty state so the collection knows it holds unsaved rows;
                    ' unattached items skip this because they are not in VmList.
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("ColourHex", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim ReturnValue As String = ""
            ' UserGetLabelDsc fills ReturnValue with a user-defined label and returns True;
            ' otherwise the language lookup is used, with "Colour Hex" as its default text.
            If Not UserGetLabelDsc("ColourHex", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            ' Hidden and Visible are fixed user overrides; only Standard applies the built-in
            ' rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty colour is hidden. VB string equality treats
                        ' Nothing as equal to "", so a missing model value (Nothing) is hidden
                        ' too.
                        If ColourHex = "" Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property ColourHex_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("ColourHex")
            ' Covers both an empty and a Nothing tooltip, because VB's = compares Nothing as equal
            ' to "".
            If ReturnValue = "" Then
                ReturnValue = "Enter ColourHex"
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "MadeUp Property"

    <VSEditor("tblDiary", "MadeUp")>
    Public Property MadeUp As Boolean
        Get
            Dim ReturnValue As Boolean
            ' Design mode and the no-model case both report False, so a Boolean field is never
            ' left undefined.
            If Bootstrapper.IsDesignMode Then
                ReturnValue = False
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.MadeUp
            Else
                ReturnValue = False
            End If
            Return ReturnValue
        End Get
        Set(value As Boolean)
            ' Boolean values cannot be Nothing, so only the model is checked here, unlike the
            ' string setters.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Boolean = ItemModel.MadeUp
                If ChangePropertyValue(ItemModel.MadeUp, value, "MadeUp") Then
                    RaisePropertyChanged("MadeUp")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("MadeUp", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property MadeUp_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("MadeUp", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property MadeUp_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            ' Under Standard both branches return True, so MadeUp is shown in View and edit modes
            ' alike and is never hidden for being False.
            Select Case UserCodeCheckVisibility("MadeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ReturnValue = True
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property MadeUp_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("MadeUp")
            ' Falls back to a generic prompt built from the property name when no user tooltip is
            ' defined.
            If ReturnValue = "" Then
                ReturnValue = "Enter MadeUp"
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "SessionNo Property"

    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo As Integer
        Get
            Dim ReturnValue As Integer
            ' Design mode shows 1 as a sample session; without a model the value is 0, which the
            ' Visible rule below treats as empty.
            If Bootstrapper.IsDesignMode Then
                ReturnValue = 1
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.SessionNo
            Else
                ReturnValue = 0
            End If
            Return ReturnValue
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.SessionNo
                If ChangePropertyValue(ItemModel.SessionNo, value, "SessionNo") Then
                    RaisePropertyChanged("SessionNo")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("SessionNo", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SessionNo_Label As String
        Get
            Dim ReturnValue As String = ""
            ' Default label text is "Session No" when no user-defined label exists.
            If Not UserGetLabelDsc("SessionNo", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property SessionNo_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A session number of 0 counts as no value and is hidden in View mode; for
                        ' example a row with no model reports 0 and is hidden.
                        If SessionNo = 0 Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property SessionNo_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("SessionNo")
            If ReturnValue = "" Then
                ReturnValue = "Enter SessionNo"
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "StartDateTime Property"

    ''' <summary>
    ''' Start Date Time property formatted with a user defined format.
    ''' </summary>
    ''' <value>The DateTime will be returned according to the given attributes</value>
    ''' <returns>Formatted DateTime.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property StartDateTime_Formatted As String
        Get
            Dim FormattedValue As String = ""
            ' A user-defined format takes priority. Otherwise the current UI culture's month names
            ' are used: 15 Mar 2024 gives "15-Mar-24", and the DateTime.MinValue fallback shows as
            ' "01-Jan-01".
            If Not UserGetFormattedValue("StartDateTime", FormattedValue) Then
                FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return FormattedValue
        End Get
    End Property

    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime As DateTime
        Get
            Dim ReturnValue As DateTime
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the text with the current culture's rules to give a fixed sample
                ' date.
                ReturnValue = CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' The model keeps the start date as a nullable value. DateTime.MinValue is
                ' returned when the model holds no start date or when there is no model at all.
                ReturnValue = ItemModel.StartDateTime.GetValueOrDefault(DateTime.MinValue)
            Else
                ReturnValue = DateTime.MinValue
            End If
            Return ReturnValue
        End Get
        Set(value As DateTime)
            If ItemModel IsNot Nothing Then
                ' As in the getter, a missing old date is recorded as DateTime.MinValue.
                Dim OldValue As DateTime = ItemModel.StartDateTime.GetValueOrDefault(DateTime.MinValue)
                ' The DateTime argument is widened to DateTime?, so this setter always stores a
                ' real date and never resets the model value to Nothing.
                If ChangePropertyValue(Of DateTime?)(ItemModel.StartDateTime, value, "StartDateTime") Then
                    RaisePropertyChanged("StartDateTime")
                    ' StartDateTime_Formatted derives from this value, so bindings to the
                    ' formatted text are refreshed as well.
                    RaisePropertyChanged("StartDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("StartDateTime", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim ReturnValue As String = ""
            ' Default label text is "Start Date Time".
            If Not UserGetLabelDsc("StartDateTime", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' DateTime.MinValue stands for both "no date in the model" and "no model",
                        ' so both are hidden in View mode.
                        If StartDateTime = DateTime.MinValue Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("StartDateTime")
            ' Same fallback as the other tooltips: an empty or Nothing user tooltip yields the
            ' generic prompt.
            If ReturnValue = "" Then
                ReturnValue = "Enter StartDateTime"
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "TaskResult Property"

    ''' <summary>
    ''' This Guid value has no tblDiary binding in its attribute, like ColourHex and TaskResultDsc.
    ''' </summary>
    <VSEditor("", "TaskResult")>
    Public Property TaskResult As Guid
        Get
            Dim ReturnValue As Guid
            If Bootstrapper.IsDesignMode Then
                ReturnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.TaskResult
            Else
                ' Assigning Nothing to a Guid gives its default value, not a null reference.
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TaskResult
                ' Guid is a value type, so no null check on value is needed before the change.
                If ChangePropertyValue(ItemModel.TaskResult, value, "TaskResult") Then
                    RaisePropertyChanged("TaskResult")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TaskResult", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TaskResult_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TaskResult", ReturnValue) Then
                ' Default label text is "Task Result".
                ReturnValue = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TaskResult_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    ' Under Standard both branches return True, so TaskResult has no empty-value
                    ' hiding, unlike SessionNo or StartDateTime.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ReturnValue = True
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TaskResult_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("TaskResult")
            If ReturnValue = "" Then
                ReturnValue = "Enter TaskResult"
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

#Region "TaskResultDsc Property"

    ''' <summary>
    ''' MaxLength limits editor input to 30 characters.
    ''' </summary>
    <VSEditor("", "TaskResultDsc", MaxLength:=30)>
    Public Property TaskResultDsc As String
        Get
            Dim ReturnValue As String
            If Bootstrapper.IsDesignMode Then
                ReturnValue = "(TaskResultDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ReturnValue = ItemModel.TaskResultDsc
            Else
                ReturnValue = Nothing
            End If
            Return ReturnValue
        End Get
        Set(value As String)
            ' As with ColourHex, a Nothing value skips the whole update, including the modified
            ' flags and PropertyModified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.TaskResultDsc
                If ChangePropertyValue(ItemModel.TaskResultDsc, value, "TaskResultDsc") Then
                    RaisePropertyChanged("TaskResultDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified("TaskResultDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property TaskResultDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("TaskResultDsc", ReturnValue) Then
                ' The default text "Task Result" matches TaskResult_Label's default, so the two
                ' fields share a caption unless a user label overrides one of them.
                ReturnValue = XperiosLanguage.GetLanguageString("TaskResultDsc", "Task Result")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TaskResultDsc_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            Select Case UserCodeCheckVisibility("TaskResultDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ReturnValue = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ReturnValue = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Standard
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or Nothing descriptions are hidden in View mode; in edit mode the
                        ' field stays visible so it can be filled in.
                        If TaskResultDsc = "" Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property TaskResultDsc_ToolTip As String
        Get
            Dim ReturnValue As String = Me.UserDefinedToolTip("TaskResultDsc")
            ' When no user tooltip is set, the prompt names the property directly.
            If ReturnValue = "" Then
                ReturnValue = "Enter TaskResultDsc"
            End If
            Return ReturnValue
        End Get
    End Property

#End Region

End Class
