' Wraps one finish-or-remove pupil result row in a list-item view model, so that a bound view can
' show and edit its error message and error number. Each editable property reads from and writes
' to the underlying item model. Each one has Label, Visible and ToolTip companions, which take
' user-defined settings first and built-in defaults second. A row knows its parent collection
' through the base list reference, and it reaches the updateable and container view models only
' through that collection. In design mode, placeholder values are returned and no parent link is
' made.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel
     Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Casts the base parent list reference to the typed collection; this is Nothing when the row
    ''' was built in design mode, because no parent is assigned then.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModelCollection
        Get
            Return CType(MyBase.ParentListCollection, TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModelCollection)
        End Get
    End Property

    Public Shadows Property ItemModel As TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel
        Get
            Return CType(MyBase.ItemModelBase, TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel)
        End Get
        Set(value As TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores Nothing and does nothing when no item model is loaded. Otherwise it marks
    ''' the model, this row and, when attached, the parent collection as modified, even when
    ''' ChangePropertyValue reports no change. The pre-change value is captured first so
    ''' PropertyModified receives the true old value.
    ''' </summary>
    <VSEditor("", "ErrorMessage", MaxLength:=7)>
    Public Property ErrorMessage As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ErrorMessage Value)"
            End If
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ErrorMessage
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ErrorMessage
                If ChangePropertyValue(ItemModel.ErrorMessage, value, "ErrorMessage") Then RaisePropertyChanged("ErrorMessage")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ErrorMessage", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property ErrorMessage_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ErrorMessage", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("ErrorMessage", "Error Message")
        End Get
    End Property
    ''' <summary>
    ''' User code may force Hidden or Visible. Under UseDefault, a viewing-mode row hides the field
    ''' when the message is empty; because VB compares Nothing equal to "", a missing message is
    ''' hidden too. Editing modes always show it. Any other enum result hides the field.
    ''' </summary>
    Public ReadOnly Property ErrorMessage_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ErrorMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If ErrorMessage = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The default hint applies whenever no user tooltip is defined, since an empty or Nothing
    ''' result both equal "".
    ''' </summary>
    Public ReadOnly Property ErrorMessage_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ErrorMessage")
            If toolTip = "" Then toolTip = "Enter ErrorMessage"

            Return toolTip
        End Get
    End Property
    <VSEditor("", "ErrorNumber")>
    Public Property ErrorNumber As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Nothing converted to Integer yields 0, so a row without a model reports error number
            ' 0.
            If ItemModel Is Nothing Then Return Nothing

            Return ItemModel.ErrorNumber
        End Get
        Set(value As Integer)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.ErrorNumber
                If ChangePropertyValue(ItemModel.ErrorNumber, value, "ErrorNumber") Then RaisePropertyChanged("ErrorNumber")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ErrorNumber", oldValue, True)

            End If
        End Set
    End Property
    Public ReadOnly Property ErrorNumber_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ErrorNumber", Value) Then Return Value
            Return XperiosLanguage.GetLanguageString("ErrorNumber", "Error Number")
        End Get
    End Property
    ''' <summary>
    ''' Same rules as ErrorMessage_Visible, but in viewing mode a zero error number counts as empty
    ''' and is hidden, including the 0 returned when no model is loaded.
    ''' </summary>
    Public ReadOnly Property ErrorNumber_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ErrorNumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Viewing Then
                        If ErrorNumber = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ErrorNumber_ToolTip As String
        Get
            Dim toolTip As String = UserDefinedToolTip("ErrorNumber")
            If toolTip = "" Then toolTip = "Enter ErrorNumber"

            Return toolTip
        End Get
    End Property

    ''' <summary>
    ''' Both parent accessors return Nothing for a row with no parent collection instead of failing
    ''' on the lookup.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return (ParentCollection.ParentUpdateableViewModel)
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return (ParentCollection.ParentContainerViewModel)
        End Get
    End Property
    ''' <summary>
    ''' Outside design mode, Attach True both flags the row as attached and appends it to the
    ''' parent's VmList, so callers must not add it again. Attach False leaves the row linked to the
    ''' parent but not listed, and its edits will not mark the collection modified.
    ''' </summary>
    Public Sub New(ParentCollection As TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModelCollection, Attach As Boolean)

        If Not Bootstrapper.IsDesignMode Then
            MyBase.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "TuitionApplicant_FinishOrRemoveSchoolBilledPupils"
        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub
    ''' <summary>
    ''' Builds a fresh attached row inside a new empty collection with a blank model, for designers
    ''' to bind against.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel_DesignMode As TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel
        Get
            Dim vM As New TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModel(New TuitionApplicant_FinishOrRemoveSchoolBilledPupilViewModelCollection, True)
            vM.ItemModelBase = New TuitionApplicant_FinishOrRemoveSchoolBilledPupilModel

            Return vM
        End Get
    End Property
End Class
