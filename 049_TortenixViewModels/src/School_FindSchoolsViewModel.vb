' Wraps one School_FindSchoolsModel row for list binding, exposing SchoolID, ContactName and Town
' with matching label, visibility and tooltip properties. Getters read through ItemModel, which is
' stored in the base class's ItemModelBase, and return placeholder values in design mode. Setters
' pass the new value to ChangePropertyValue. They then flag the model, this item and, when
' attached, the parent collection as modified, and finally report the old value to
' PropertyModified. Parent record card and container lookups are delegated to ParentCollection, so
' an item built without one answers Nothing for both.
Option Strict On
Option Explicit On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Public Class School_FindSchoolsViewModel
    Inherits ListItemBaseViewModel

    Public Property ParentCollection As School_FindSchoolsViewModelCollection
    ''' <summary>
    ''' ItemModel is a typed view over ItemModelBase; DirectCast throws if the base holds a model of
    ''' another type, and the setter stores any School_FindSchoolsModel, including Nothing.
    ''' </summary>
    Public Property ItemModel() As Tortenix.Models.School_FindSchoolsModel
        Get
            Return DirectCast(ItemModelBase, Tortenix.Models.School_FindSchoolsModel)
        End Get
        Set(ByVal value As Tortenix.Models.School_FindSchoolsModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblSchool", "SchoolID")>
    Public Property SchoolID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return DirectCast(ItemModel.SchoolID, Guid)
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' The old value is read before ChangePropertyValue runs so that PropertyModified
            ' receives the value as it stood before this assignment.
            Dim Oldvalue As Guid
            Oldvalue = DirectCast(ItemModel.SchoolID, Guid)
            If ChangePropertyValue(ItemModel.SchoolID, value, "SchoolID") Then
                RaisePropertyChanged("SchoolID")
            End If
            ' These modified flags are set on every assignment, even when ChangePropertyValue
            ' returned False and no change notification was raised.
            ItemModel.MarkAsModified()
            ' Only an attached item marks its collection modified; an item built with Attach False
            ' changes without touching ParentCollection.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True
            PropertyModified("SchoolID", Oldvalue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim LabelText As String = ""
            ' A user-supplied label wins when UserGetLabelDsc returns True and fills LabelText;
            ' otherwise the language table is asked for the key, with the English text as
            ' fallback.
            If Not UserGetLabelDsc("SchoolID", LabelText) Then
                LabelText = Language.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Dim VisibilityResult = UserCodeCheckVisibility("SchoolID")
            ' No and Yes decide outright; for Maybe the field is shown in both table and non-table
            ' view, and any other result hides it.
            Select Case VisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolID_ToolTip As String
        Get
            ' An empty user tooltip falls back to a fixed English prompt.
            Dim ToolTipText As String = UserDefinedToolTip("SchoolID")
            If ToolTipText = "" Then ToolTipText = "Enter SchoolID"
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ContactName Value)"
            Else
                ' A view model with no model attached yet reads as Nothing instead of throwing.
                If ItemModel IsNot Nothing Then
                    Return DirectCast(ItemModel.ContactName, String)
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the model keeps its value and no modified
            ' flags are set.
            If value IsNot Nothing Then
                Dim Oldvalue As String
                Oldvalue = DirectCast(ItemModel.ContactName, String)
                If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
                    RaisePropertyChanged("ContactName")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ContactName", Oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactName_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ContactName", LabelText) Then
                LabelText = Language.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Dim VisibilityResult = UserCodeCheckVisibility("ContactName")
            Select Case VisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    ' In table view a Maybe result hides empty cells; VB treats Nothing as equal
                    ' to an empty string, so both a Nothing and a blank ContactName return False
                    ' here, while in other views the field always shows.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        Return Not ContactName = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ContactName")
            If ToolTipText = "" Then ToolTipText = "Enter ContactName"
            Return ToolTipText
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public Property Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return DirectCast(ItemModel.Town, String)
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                Dim Oldvalue As String
                Oldvalue = DirectCast(ItemModel.Town, String)
                If ChangePropertyValue(ItemModel.Town, value, "Town") Then
                    RaisePropertyChanged("Town")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Town", Oldvalue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Town_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Town", LabelText) Then
                LabelText = Language.GetLanguageString("Town", "Town")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Town_Visible As Boolean
        Get
            Dim VisibilityResult = UserCodeCheckVisibility("Town")
            Select Case VisibilityResult
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Maybe
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' Town follows the ContactName rule, e.g. Town = "" in table view returns
                        ' False.
                        Return Not Town = ""
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Town_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("Town")
            If ToolTipText = "" Then ToolTipText = "Enter Town"
            Return ToolTipText
        End Get
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user width overrides the default; zero or a negative result, e.g. 0,
            ' falls back to 800, and UserGetFormWidth is called a second time to return the value.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same pattern as FormWidth, with a default height of 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

    '-- Standard Overrides ----
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Items built in design mode or without a collection have no ParentCollection, so the
            ' parent lookups return Nothing rather than throwing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    Public Sub New(ParentCollection As School_FindSchoolsViewModelCollection, Attach As Boolean)
        ' In design mode the collection is neither stored nor joined, leaving ParentCollection as
        ' Nothing and Attached unset.
        If Bootstrapper.isDesignMode = False Then
            Me.ParentCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' Attaching adds the item to the collection's vmList here, which is how LoadList
                ' and Add fill the list without adding the item themselves.
                Me.ParentCollection.vmList.Add(Me)
            End If
        End If
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "School_FindSchoolss"
        If Bootstrapper.isDesignMode = False Then
            ' The menu toolbar is defined only at run time.
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Builds a sample item with an empty model for designer binding; when design mode is active
    ''' the constructor skips attaching, so the collection created here is not linked to the item.
    ''' </summary>
    Public Shared ReadOnly Property School_FindSchoolsViewModel_DesignMode As School_FindSchoolsViewModel
        Get
            Dim ViewModelCollection As New School_FindSchoolsViewModelCollection()
            Dim ViewModel As New School_FindSchoolsViewModel(ViewModelCollection, True)
            Dim ItemModel As New Tortenix.Models.School_FindSchoolsModel()
            ViewModel.ItemModel = ItemModel
            Return ViewModel
        End Get
    End Property

End Class
