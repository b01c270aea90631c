' Presents one question record as a bindable item held in a
' QnADocumentQuestionViewModelCollection, wrapping a QnADocumentQuestionModel that it reads and
' writes through its field properties. Each field getter reads from the model, or returns a fixed
' sample in design mode. Each setter writes the model, raises change notification and flags the
' item and, when attached, its parent collection as modified. Companion _Label, _Visible and
' _ToolTip properties let user-defined settings from the base class override built-in defaults.
' GetItem loads the model through QnADocumentQuestionProxy and then runs the after-load hooks,
' while Save runs checks and hooks around the proxy update.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.ComponentModel
Imports System.Runtime.CompilerServices


Public Class QnADocumentQuestionViewModel
    Inherits ListModifyItemBaseViewModel
    Private m_ParentCollection As QnADocumentQuestionViewModelCollection
    Property ParentCollection As QnADocumentQuestionViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As QnADocumentQuestionViewModelCollection)
            ' The change is stored with an empty property name, and the notification is then
            ' raised explicitly. The base ParentListCollection is kept in step with the typed
            ' parent only when the value changes.
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                ParentListCollection = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base property so callers get the typed model, while the value is still stored in
    ''' the base ItemModelBase.
    ''' </summary>
    Public Shadows Property ItemModel As QnADocumentQuestionModel
        Get
            Return CType(MyBase.ItemModelBase, QnADocumentQuestionModel)
        End Get
        Set(value As QnADocumentQuestionModel)
            MyBase.ItemModelBase = value
        End Set
    End Property
    <VSEditor("tblQnADocumentQuestion", "QnADocumentQuestion")>
    Property QnADocumentQuestion As Guid
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.QnADocumentQuestion
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The previous value is captured before the change so PropertyModified can receive
            ' both the field name and its old value.
            Dim sv As Guid = ItemModel.QnADocumentQuestion
            If ChangePropertyValue(ItemModel.QnADocumentQuestion, value, "QnADocumentQuestion") Then
                RaisePropertyChanged("QnADocumentQuestion")
            End If
            ' These steps run whether or not ChangePropertyValue returns True, so assigning the
            ' same value still marks the item and the model as modified. The parent collection is
            ' flagged only when this item was attached to it.
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("QnADocumentQuestion", sv, True)
        End Set
    End Property
    ReadOnly Property QnADocumentQuestion_Label As String
        Get
            Dim sLabel As String = ""
            ' When UserGetLabelDsc returns False, GetTextString supplies text keyed by the field
            ' name, with a spaced default.
            If Not MyBase.UserGetLabelDsc("QnADocumentQuestion", sLabel) Then
                sLabel = GetTextString("QnADocumentQuestion", "Qn ADocument Question")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property QnADocumentQuestion_Visible As Boolean
        Get
            ' A user rule of Hide or Show decides directly. Automatic shows the field in both view
            ' and other modes, and any other value hides it.
            Select Case MyBase.UserCodeCheckVisibility("QnADocumentQuestion")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property QnADocumentQuestion_ToolTip As String
        Get
            Dim sToolTip = MyBase.UserDefinedToolTip("QnADocumentQuestion")
            ' The built-in prompt is used only when no user-defined tooltip text comes back.
            If sToolTip = "" Then sToolTip = "Enter QnADocumentQuestion"
            Return sToolTip
        End Get
    End Property
    <VSEditor("tblQnADocumentQuestion", "QnADocumentAnswer")>
    Property QnADocumentAnswer As Guid
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.QnADocumentAnswer
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            Dim sv As Guid = ItemModel.QnADocumentAnswer
            If ChangePropertyValue(ItemModel.QnADocumentAnswer, value, "QnADocumentAnswer") Then
                RaisePropertyChanged("QnADocumentAnswer")
            End If
            ItemModel.MarkAsModified()
            If (Attached) Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("QnADocumentAnswer", sv, True)
        End Set
    End Property
    ReadOnly Property QnADocumentAnswer_Label As String
        Get
            Dim sLabel As String = ""
            If Not MyBase.UserGetLabelDsc("QnADocumentAnswer", sLabel) Then
                sLabel = GetTextString("QnADocumentAnswer", "Qn ADocument Answer")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property QnADocumentAnswer_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("QnADocumentAnswer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Automatic
                    If Me.ViewMode = ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property QnADocumentAnswer_ToolTip As String
        Get
            Dim sToolTip = MyBase.UserDefinedToolTip("QnADocumentAnswer")
            If sToolTip = "" Then sToolTip = "Enter QnADocumentAnswer"
            Return sToolTip
        End Get
    End Property
    <VSEditor("tblQnADocumentQuestion", "QnADocumentQuestionText", MaxLength:=1000)>
    Public Property QnADocumentQuestionText As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(QnADocumentQuestionText Value)"
            Else
                If (ItemModel IsNot Nothing) Then
                    Return ItemModel.QnADocumentQuestionText
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely, with no notification and no modified flags,
            ' so clearing the text needs an empty string instead.
            If (value IsNot Nothing) Then
                Dim sv As String = ItemModel.QnADocumentQuestionText
                If ChangePropertyValue(ItemModel.QnADocumentQuestionText, value, "QnADocumentQuestionText") Then
                    RaisePropertyChanged("QnADocumentQuestionText")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("QnADocumentQuestionText", sv, True)
            End If
        End Set
    End Property
    ReadOnly Property QnADocumentQuestionText_Label As String
        Get
            Dim sLabel As String = ""
            If Not MyBase.UserGetLabelDsc("QnADocumentQuestionText", sLabel) Then
                sLabel = GetTextString("QnADocumentQuestionText", "Qn ADocument Question Text")
            End If
            Return sLabel
        End Get
    End Property
    ReadOnly Property QnADocumentQuestionText_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("QnADocumentQuestionText")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Automatic
                    ' Only in view mode does Automatic hide the text when it is empty. In VB a
                    ' Nothing string also compares equal to "", so a missing value hides the field
                    ' too.
                    If ViewMode = ViewModeEnum.View Then
                        If (QnADocumentQuestionText = "") Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property QnADocumentQuestionText_ToolTip As String
        Get
            Dim sToolTip = MyBase.UserDefinedToolTip("QnADocumentQuestionText")
            If sToolTip = "" Then sToolTip = "Enter QnADocumentQuestionText"
            Return sToolTip
        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get

            ' A user-defined width is used only when it is positive. For example, a stored 0 or -1
            ' falls through to 800.
            If MyBase.UserGetFormWidth > 0 Then Return MyBase.UserGetFormWidth

            Return 800

        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get

            ' The same positive-only rule applies here, with 300 as the fallback height.
            If MyBase.UserGetFormHeight > 0 Then Return MyBase.UserGetFormHeight

            Return 300

        End Get
    End Property
    ''' <summary>
    ''' The parent record card and container are reached through the parent collection. Both are
    ''' Nothing when the item has no collection.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    Public Sub New(ByVal ParentCollection As QnADocumentQuestionViewModelCollection, Attach As Boolean)
        ' The parent must be assigned before attaching, because the Attach branch adds this item
        ' to the parent's vmList. Attached is also set first because the field setters check it
        ' before flagging the parent.
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        If Attach Then
            Me.ParentCollection.vmList.Add(Me)
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        MyBase.SelectedTabIndex = 0
        MyBase.ItemTypeDsc = "QnADocumentQuestions"
        ' The menu toolbar is built only at run time, so designer previews skip it.
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If

    End Sub
    ''' <summary>
    ''' This override is empty, so no fields from other tables are copied in after a load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Shared ReadOnly Property QnADocumentQuestionViewModel_DesignMode As QnADocumentQuestionViewModel
        Get
            ' Each access builds a new attached item with a fresh collection and an empty model,
            ' for use as designer sample data.
            Dim vm As New QnADocumentQuestionViewModel(New QnADocumentQuestionViewModelCollection, True)
            vm.ItemModelBase = New QnADocumentQuestionModel
            Return vm
        End Get
    End Property
    <DebuggerStepThrough>
    Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' ID is stored before delegating, because the parameterless overload loads whatever Me.ID
        ' holds.
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function
    <DebuggerStepThrough>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequired reports nothing to do, an empty reply is returned without contacting
        ' the proxy or changing the model.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
        End If
        ' Lookups are loaded here only for a standalone item. An item inside a collection skips
        ' this step.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await Me.LoadLookups()
        End If
        'VSEditor stuff
        BeforeGetItem()
        'Code to load document
        Dim proxy As New QnADocumentQuestionProxy
        Dim RC = Await proxy.GetQnADocumentQuestionAsync(Me.ID, False)

        If RC.Success Then
            ' A successful call with no model is turned into a failure that carries a not-found
            ' error naming the ID.
            If RC.Model Is Nothing Then
                RC.ResultInformation = ""
                RC.Success = False
                RC.ErrorContext = New ErrorContext(String.Format("QnADocumentQuestion with ID {0} not found", Me.ID), "", "")
                Return RC.ToServerReplyContext
            End If
            ' The model is assigned before LoadLinkedTables and AfterGetItem so both hooks work on
            ' the freshly loaded record.
            Me.ItemModel = RC.Model
            'Load fields from other tables into the view model
            LoadLinkedTables()
            'VSEditor stuff
            AfterGetItem()
            ' An empty property name raises a single notification meant to refresh every bound
            ' field at once.
            RaisePropertyChanged("")
            ' Modified is cleared last because assigning the loaded model is not a user edit.
            Modified = False
        End If

        Return RC.ToServerReplyContext
    End Function
    <DebuggerStepThrough>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        ' Each of the four steps stops the save on the first failure and returns that step's
        ' reply. No later hook or update runs after a failure.
        Dim RCB = OKToSave()
        If Not RCB.Success Then Return RCB
        'VS Editor
        RCB = Await BeforeUpdateUserCode()
        If Not RCB.Success Then Return RCB
        Dim proxy As New QnADocumentQuestionProxy
        RCB = Await proxy.UpdateQnADocumentQuestionAsync(Me.ItemModel, False)
        If Not RCB.Success Then Return RCB
        'VS Editor
        RCB = Await AfterUpdateUserCode()
        If Not RCB.Success Then Return RCB

        ' Modified is cleared only after the update and both user hooks succeed. The reply
        ' returned is the one from AfterUpdateUserCode.
        Modified = False
        Return RCB
    End Function
    <DebuggerStepThrough>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' This item has no lookups to fetch, so it sets the flag and returns an already completed
        ' True.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function

End Class
