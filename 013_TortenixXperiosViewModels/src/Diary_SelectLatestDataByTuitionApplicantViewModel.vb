' Wraps one row of a diary query result so a bound view can read, edit and present it. Each data
' property reads from or writes to the shared item model. When a property is set, it raises change
' notifications, marks the model, this item and (when attached) the parent collection as modified,
' and reports the old value. Each data property has companion Label, Visible and ToolTip
' properties, which first ask the base class for user overrides and otherwise fall back to
' built-in defaults. The constructor links the item to its collection before initialising, and the
' caller must assign ItemModel before any data property holds real values.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

''' <summary>
''' A list item view model whose data lives in ItemModelBase and whose owner is
''' ParentListCollection, both inherited. It adds typed accessors over them, plus the per-field
''' presentation helpers that the view binds to.
''' </summary>
Public Class Diary_SelectLatestDataByTuitionApplicantViewModel
    Inherits ListItemBaseViewModel

    ''' <value>The parent collection.</value>
    Public Shadows ReadOnly Property ParentCollection As Diary_SelectLatestDataByTuitionApplicantViewModelCollection
        Get
            ' Exposes the inherited ParentListCollection as the specific collection type, so that
            ' members such as VmList, Modified and the parent view model links can be reached. It
            ' is Nothing when the constructor ran in design mode.
            Return Me.ParentListCollection
        End Get
    End Property

    ''' <value>The item model.</value>
    Public Shadows Property ItemModel As Diary_SelectLatestDataByTuitionApplicantModel
        Get
            ' Typed view of the inherited ItemModelBase; reading and writing here is the same as
            ' using ItemModelBase directly.
            Return Me.ItemModelBase
        End Get
        Set(value As Diary_SelectLatestDataByTuitionApplicantModel)
            Me.ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the Duration column of tblDiary; the other
    ''' fields in this class name no table.
    ''' </summary>
    <VSEditor("tblDiary", "Duration")>
    Public Property Duration() As Integer
        Get
            ' In design mode the model is never consulted, so a fixed sample value is returned.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Duration
                Else
                    ' Nothing converts to 0 for an Integer, so a missing model reads as a duration
                    ' of 0, which Duration_Visible cannot tell apart from a real zero.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer)
            ' With no model attached the assignment is silently dropped: no notification is raised
            ' and no modified flag is set.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so that PropertyModified receives the
                ' value as it was before the assignment.
                Dim oldValue As Integer = ItemModel.Duration
                ' Only a call that reports a change raises PropertyChanged. The steps after the
                ' If, however, run on every assignment, even when the new value equals the old
                ' one.
                If ChangePropertyValue(ItemModel.Duration, value, NameOf(Duration)) Then
                    RaisePropertyChanged(NameOf(Duration))
                End If
                ' The model, the item and, for attached items, the parent collection are all
                ' flagged, so a save at any of those levels sees the edit.
                Me.ItemModel.MarkAsModified()
                ' Detached items do not belong to the collection's VmList, so they leave the
                ' collection's Modified flag untouched.
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Integer)(NameOf(Duration), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Duration_Label As String
        Get
            Dim userLabel = ""
            ' UserGetLabelDsc fills userLabel through its second argument and returns True when a
            ' user-defined label exists. Otherwise the language lookup is keyed by the property
            ' name, with "Duration" as its default text.
            If Not UserGetLabelDsc(NameOf(Duration), userLabel) Then
                userLabel = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(Duration), "Duration")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Duration_Visible As Boolean
        Get
            ' The same three-way rule is used by every _Visible property: forced hidden, forced
            ' visible, or UseLogic. Any other enum value falls to Case Else and hides the field.
            Select Case Me.UserCodeCheckVisibility(NameOf(Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Duration_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Duration_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    ' Under UseLogic, full-edit mode shows the field only when it holds a value,
                    ' and every other view mode shows it.
                    If Me.ViewMode = ViewModeEnum.ViewModeFullEdit Then
                        ' Duration = Nothing compares against 0, so a duration of 0 hides the
                        ' field in full-edit mode. Because Duration reads 0 when there is no
                        ' model, a missing model hides it too.
                        If Me.Duration = Nothing Then
                            Duration_Visible = False
                        Else
                            Duration_Visible = True
                        End If
                    Else
                        Duration_Visible = True
                    End If
                Case Else
                    Duration_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Duration_ToolTip As String
        Get
            ' In Visual Basic a Nothing string compares equal to "", so both a missing and an
            ' empty user tooltip fall back to the generated text, which here is "Enter Duration".
            Dim toolTip = Me.UserDefinedToolTip(NameOf(Duration))
            If toolTip = "" Then
                toolTip = "Enter " & NameOf(Duration)
            End If
            Return toolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength of 30 is declared for the editor; the setter itself does not enforce any length.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            ' Design mode returns placeholder text so the field is never blank without a model.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored entirely, leaving the old value, so the name cannot
            ' be cleared with Nothing. An empty string is accepted and stored.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.FirstName
                ' Unlike the pupil name setters, this one raises no notification for
                ' FirstName_Visible, even though that property depends on whether FirstName is
                ' empty.
                If ChangePropertyValue(ItemModel.FirstName, value, NameOf(FirstName)) Then
                    RaisePropertyChanged(NameOf(FirstName))
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)(NameOf(FirstName), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim userLabel = ""
            ' Falls back to the language string keyed "FirstName", with "First Name" as the
            ' default wording.
            If Not UserGetLabelDsc(NameOf(FirstName), userLabel) Then
                userLabel = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    FirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    FirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    If Me.ViewMode = ViewModeEnum.ViewModeFullEdit Then
                        ' Comparing with "" is true for both Nothing and an empty string, so in
                        ' full-edit mode a name that is missing or blank hides the field.
                        If Me.FirstName = "" Then
                            FirstName_Visible = False
                        Else
                            FirstName_Visible = True
                        End If
                    Else
                        FirstName_Visible = True
                    End If
                Case Else
                    FirstName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property FirstName_ToolTip As String
        Get
            ' Same fallback as the other tooltips, giving "Enter FirstName" when no user tooltip
            ' is defined.
            Dim toolTip = Me.UserDefinedToolTip(NameOf(FirstName))
            If toolTip = "" Then
                toolTip = "Enter " & NameOf(FirstName)
            End If
            Return toolTip
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as FirstName, with a declared MaxLength of 30.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored here as well; an empty string still passes through and counts as
            ' an edit.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LastName
                ' Only LastName itself is re-announced, so a bound LastName_Visible updates only
                ' when something else refreshes it.
                If ChangePropertyValue(ItemModel.LastName, value, NameOf(LastName)) Then
                    RaisePropertyChanged(NameOf(LastName))
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)(NameOf(LastName), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim userLabel = ""
            ' Default wording is "Last Name", keyed by the property name.
            If Not UserGetLabelDsc(NameOf(LastName), userLabel) Then
                userLabel = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    LastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    LastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    If Me.ViewMode = ViewModeEnum.ViewModeFullEdit Then
                        ' An empty or Nothing last name hides the field in full-edit mode only.
                        If Me.LastName = "" Then
                            LastName_Visible = False
                        Else
                            LastName_Visible = True
                        End If
                    Else
                        LastName_Visible = True
                    End If
                Case Else
                    LastName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property LastName_ToolTip As String
        Get
            ' Falls back to "Enter LastName" when there is no user-defined tooltip.
            Dim toolTip = Me.UserDefinedToolTip(NameOf(LastName))
            If toolTip = "" Then
                toolTip = "Enter " & NameOf(LastName)
            End If
            Return toolTip
        End Get
    End Property


    ''' <summary>
    ''' A Guid value, so a missing model reads as the default Guid rather than as a null reference.
    ''' </summary>
    <VSEditor("", "Owner")>
    Public Property Owner() As Guid
        Get
            ' In design mode a fixed value is returned instead of reading the model.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Owner
                Else
                    ' Nothing converts to the default Guid for this value type.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Unlike the string setters, there is no Nothing guard; a Guid assignment always
            ' reaches the model when one is present.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.Owner
                If ChangePropertyValue(ItemModel.Owner, value, NameOf(Owner)) Then
                    RaisePropertyChanged(NameOf(Owner))
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Guid)(NameOf(Owner), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Owner_Label As String
        Get
            Dim userLabel = ""
            ' Default wording is "Owner".
            If Not UserGetLabelDsc(NameOf(Owner), userLabel) Then
                userLabel = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(Owner), "Owner")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property Owner_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Owner))
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    Owner_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    Owner_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    ' Both branches return True, so under UseLogic Owner is shown in every view
                    ' mode, whatever value it holds.
                    If Me.ViewMode = ViewModeEnum.ViewModeFullEdit Then
                        Owner_Visible = True
                    Else
                        Owner_Visible = True
                    End If
                Case Else
                    Owner_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property Owner_ToolTip As String
        Get
            ' Falls back to "Enter Owner" when there is no user-defined tooltip.
            Dim toolTip = Me.UserDefinedToolTip(NameOf(Owner))
            If toolTip = "" Then
                toolTip = "Enter " & NameOf(Owner)
            End If
            Return toolTip
        End Get
    End Property


    ''' <summary>
    ''' MaxLength of 50 is declared for the editor, which is wider than the applicant name fields.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=50)>
    Public Property PupilFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilFirstName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilFirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing assignment is discarded, and the previous pupil name is kept.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PupilFirstName
                If ChangePropertyValue(ItemModel.PupilFirstName, value, NameOf(PupilFirstName)) Then
                    RaisePropertyChanged(NameOf(PupilFirstName))
                    ' PupilFirstName_Visible depends on whether this value is empty, so it is
                    ' re-announced together with the value, letting a bound field appear or
                    ' disappear in full-edit mode straight after an edit.
                    RaisePropertyChanged(NameOf(Me.PupilFirstName_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)(NameOf(PupilFirstName), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim userLabel = ""
            If Not UserGetLabelDsc(NameOf(PupilFirstName), userLabel) Then
                ' Default wording is "Pupil First Name".
                userLabel = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(PupilFirstName), "Pupil First Name")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilFirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    PupilFirstName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    PupilFirstName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    If Me.ViewMode = ViewModeEnum.ViewModeFullEdit Then
                        ' In full-edit mode the field is hidden while the pupil first name is
                        ' Nothing or empty, and shown once it has text.
                        If Me.PupilFirstName = "" Then
                            PupilFirstName_Visible = False
                        Else
                            PupilFirstName_Visible = True
                        End If
                    Else
                        PupilFirstName_Visible = True
                    End If
                Case Else
                    PupilFirstName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            ' Falls back to "Enter PupilFirstName".
            Dim toolTip = Me.UserDefinedToolTip(NameOf(PupilFirstName))
            If toolTip = "" Then
                toolTip = "Enter " & NameOf(PupilFirstName)
            End If
            Return toolTip
        End Get
    End Property


    <VSEditor("", "PupilLastName", MaxLength:=50)>
    Public Property PupilLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilLastName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.PupilLastName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Nothing is ignored; empty text is accepted and will hide the field in full-edit
            ' mode.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.PupilLastName
                If ChangePropertyValue(ItemModel.PupilLastName, value, NameOf(PupilLastName)) Then
                    RaisePropertyChanged(NameOf(PupilLastName))
                    ' Re-announces the visibility along with the value, for the same reason as
                    ' PupilFirstName.
                    RaisePropertyChanged(NameOf(Me.PupilLastName_Visible))
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of String)(NameOf(PupilLastName), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim userLabel = ""
            If Not UserGetLabelDsc(NameOf(PupilLastName), userLabel) Then
                ' Default wording is "Pupil Last Name".
                userLabel = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(PupilLastName), "Pupil Last Name")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilLastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    PupilLastName_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    PupilLastName_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    If Me.ViewMode = ViewModeEnum.ViewModeFullEdit Then
                        ' A missing or empty pupil last name hides the field in full-edit mode
                        ' only.
                        If Me.PupilLastName = "" Then
                            PupilLastName_Visible = False
                        Else
                            PupilLastName_Visible = True
                        End If
                    Else
                        PupilLastName_Visible = True
                    End If
                Case Else
                    PupilLastName_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            ' Falls back to "Enter PupilLastName".
            Dim toolTip = Me.UserDefinedToolTip(NameOf(PupilLastName))
            If toolTip = "" Then
                toolTip = "Enter " & NameOf(PupilLastName)
            End If
            Return toolTip
        End Get
    End Property


    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            Dim userString = ""
            ' UserGetFormattedValue may supply the whole display string; otherwise the date is
            ' formatted with the current UI culture.
            If Not UserGetFormattedValue(NameOf(StartDateTime), userString) Then
                ' The pattern gives a two-digit day, the culture's abbreviated month name and a
                ' two-digit year, separated by hyphens. The time part is dropped even though the
                ' value carries one.
                userString = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return userString
        End Get
    End Property

    ''' <summary>
    ''' Tied to the StartDateTime column of tblDiary through VSEditor.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime() As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text with the current culture at run time.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.StartDateTime
                Else
                    ' Nothing converts to Date.MinValue, which StartDateTime_Visible treats as no
                    ' value.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date = ItemModel.StartDateTime
                If ChangePropertyValue(ItemModel.StartDateTime, value, NameOf(StartDateTime)) Then
                    RaisePropertyChanged(NameOf(StartDateTime))
                    ' The formatted text is derived from StartDateTime, so both are re-announced
                    ' whenever the value changes.
                    RaisePropertyChanged(NameOf(StartDateTime_Formatted))
                End If
                Me.ItemModel.MarkAsModified()
                If Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                PropertyModified(Of Date)(NameOf(StartDateTime), oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property StartDateTime_Label As String
        Get
            Dim userLabel = ""
            If Not UserGetLabelDsc(NameOf(StartDateTime), userLabel) Then
                ' Default wording is "Start Date Time".
                userLabel = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(StartDateTime), "Start Date Time")
            End If
            Return userLabel
        End Get
    End Property

    Public ReadOnly Property StartDateTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(StartDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways
                    StartDateTime_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways
                    StartDateTime_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseLogic
                    If Me.ViewMode = ViewModeEnum.ViewModeFullEdit Then
                        ' A comparison with Nothing is a comparison with Date.MinValue, so an
                        ' unset date, or no model at all, hides the field in full-edit mode.
                        If Me.StartDateTime = Nothing Then
                            StartDateTime_Visible = False
                        Else
                            StartDateTime_Visible = True
                        End If
                    Else
                        StartDateTime_Visible = True
                    End If
                Case Else
                    StartDateTime_Visible = False
            End Select
        End Get
    End Property

    Public ReadOnly Property StartDateTime_ToolTip As String
        Get
            ' Falls back to "Enter StartDateTime".
            Dim toolTip = Me.UserDefinedToolTip(NameOf(StartDateTime))
            If toolTip = "" Then
                toolTip = "Enter " & NameOf(StartDateTime)
            End If
            Return toolTip
        End Get
    End Property


    ''' <value>The parent updateable view model.</value>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' A design-mode item has no parent collection, so it yields Nothing rather than
            ' throwing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' The lookup is delegated to the owning collection, so every item in one
                ' collection reports the same parent.
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <value>The parent container view model.</value>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' The same null guard as ParentUpdateableViewModel, and it likewise delegates to the
            ' collection.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <param name="ParentCollection">The parent collection.</param>
    ''' <param name="Attach">if set to <c>true</c> [attach].</param>
    Public Sub New(ParentCollection As Diary_SelectLatestDataByTuitionApplicantViewModelCollection, Attach As Boolean)
        ' In design mode the item stays unlinked: ParentListCollection and Attached are not set,
        ' and the item is not added to any VmList.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' Only attached items join the collection's VmList, and this is the same Attached
                ' flag the setters check before marking the collection modified.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set before initialisation, so that InitialiseViewModel and DefineMenuToolBar can already
        ' see the item type.
        Me.ItemTypeDsc = "Diary_SelectLatestDataByTuitionApplicants"
        ' Runs in both design mode and normal mode, after the parent link has been set up. No
        ' model is assigned here, so until ItemModel is set, setters do nothing and getters return
        ' defaults.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property Diary_SelectLatestDataByTuitionApplicantViewModel_DesignMode As Diary_SelectLatestDataByTuitionApplicantViewModel
        Get
            ' Builds a new collection and view model on every read, so repeated access never
            ' shares state. Because this runs in design mode, the Attach value has no effect.
            Dim newVM As New Diary_SelectLatestDataByTuitionApplicantViewModel(New Diary_SelectLatestDataByTuitionApplicantViewModelCollection, True)
            Dim newModel As New Diary_SelectLatestDataByTuitionApplicantModel
            ' An empty model is attached so that setters are not silently dropped, while the
            ' getters still return design-mode samples.
            newVM.ItemModelBase = newModel
            Return newVM
        End Get
    End Property
End Class
