''' <summary>
''' Wraps a duplicate-application check as a bindable list. GetItems asks ApplicationProxy for
''' matches on contact, pupil, activity, names and service category, and LoadList rebuilds vmList
''' from the reply. Each row is an Application_CheckForDuplicateApplicationViewModel that adds
''' itself to its collection's vmList when built with Attach set, so both LoadList and Add rely on
''' the row constructor for insertion. Rows expose a single Result value, with label, visibility and
''' tooltip text resolved through user overrides, and reach the collection's parent view models
''' through ParentCollection. Design-mode properties build sample instances without contacting the
''' server.
''' </summary>
Public Class Application_CheckForDuplicateApplicationViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of Application_CheckForDuplicateApplicationViewModel)


#Region "Constructors"

    ''' <summary>
    ''' Leaves every parent reference unset; the design-mode row factory uses this overload to
    ''' create a throwaway owner.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Used for a list with no owning record card, so the record card and parent view model are
    ''' both cleared and the list is not a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel)
        MyBase.New()
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is given, the record card doubles as the parent view model.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel, ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

    ''' <summary>
    ''' A failed reply leaves the existing rows untouched, yet the selection step below still runs
    ''' whenever rows exist.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Application_CheckForDuplicateApplicationModel))
        If ServerReply.Success = True Then
            vmList.Clear()
            For Each model In ServerReply.ModelList
                ' Because Attach is True, the constructor adds the row to vmList, so new_item
                ' needs no further use; the With block sets ItemModel only after that insertion.
                Dim new_item As New Application_CheckForDuplicateApplicationViewModel(Me, True) With {
                    .ItemModel = model
                }
            Next
            ' Both the raw and the filtered list are announced, so bindings to either one refresh.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            ' Runs after the rebuild, so the selection refers to the new rows.
            SetSelected(-1, True)
        End If
    End Sub

    Public Function Add(ByVal Application_CheckForDuplicateApplicationModel As Models.Application_CheckForDuplicateApplicationModel) As Application_CheckForDuplicateApplicationViewModel

        ' Construction already appends the row to vmList; unlike LoadList, no PropertyChanged is
        ' raised here.
        Dim new_vm As New Application_CheckForDuplicateApplicationViewModel(Me, True) With {
                .ItemModel = Application_CheckForDuplicateApplicationModel
            }

        Return new_vm

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)


    End Sub

    Public Shared ReadOnly Property Application_CheckForDuplicateApplicationViewModelCollection_DesignMode() As Application_CheckForDuplicateApplicationViewModelCollection
        Get

            ' In design mode the row factory attaches nothing, so the sample row is added to
            ' vmList explicitly.
            Dim mc As New Application_CheckForDuplicateApplicationViewModelCollection(Nothing)

            mc.vmList.Add(Application_CheckForDuplicateApplicationViewModel.Application_CheckForDuplicateApplicationViewModel_DesignMode)

            Return mc

        End Get
    End Property


    Public Overloads Async Function GetItems(ByVal ContactID As Guid, ByVal PupilID As Guid, ByVal ActivityID As Guid, ByVal PupilFirstName As String, ByVal PupilLastName As String, ByVal ServiceCategory As Integer) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Application_CheckForDuplicateApplicationModel))

        Dim DataProxy As New DataProxy.ApplicationProxy

        ' The reply is returned as well as loaded, so callers can check Success after vmList has
        ' been rebuilt.
        Dim Reply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.Application_CheckForDuplicateApplicationModel) = Await DataProxy.CheckForDuplicateApplicationAsync(ContactID, PupilID, ActivityID, PupilFirstName, PupilLastName, ServiceCategory, False)

        LoadList(Reply)

        Return Reply

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' No lookups are loaded; the task always completes with True.
        Dim result = Await Task.FromResult(True)

        Return result

    End Function

End Class


Partial Public Class Application_CheckForDuplicateApplicationViewModel
    Inherits Core.ViewModels.ListItemBaseViewModel

    ''' <summary>
    ''' Stays Nothing in design mode, and the parent accessors below return Nothing in that case.
    ''' </summary>
    Public Property ParentCollection As Application_CheckForDuplicateApplicationViewModelCollection

    Public Property ItemModel As Models.Application_CheckForDuplicateApplicationModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Models.Application_CheckForDuplicateApplicationModel)
            ItemModelBase = value
        End Set
    End Property


    <Core.VSEditor("", "Result")>
    Public Overloads Property Result As Integer
        Get
            ' Design surfaces always show 1; without a model the value reads as 0.
            If Core.ViewModels.Bootstrapper.isDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.Result

            Return 0
        End Get
        Set(value As Integer)

            ' The old value is captured before the change so that PropertyModified receives both
            ' the old and the new value.
            Dim _Result As Integer = ItemModel.Result

            If ChangePropertyValue(ItemModel.Result, value, "Result") = True Then RaisePropertyChanged("Result")

            ' The model, the row and, when attached, the collection are flagged as modified even
            ' when ChangePropertyValue reports no change.
            ItemModel.MarkAsModified()
            If Attached = True Then ParentCollection.Modified = True
            Modified = True

            PropertyModified("Result", _Result, True)
        End Set
    End Property
    Public ReadOnly Property Result_Label As String
        Get
            Dim _Lbl As String = ""
            ' A user-defined label wins; otherwise the language table is asked for key "Result",
            ' with "Result" as the fallback.
            If UserGetLabelDsc("Result", _Lbl) = False Then _Lbl = Language.GetLanguageString("Result", "Result")
            Return _Lbl
        End Get
    End Property
    Public ReadOnly Property Result_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Result")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' In Edit mode a zero Result hides the field, so Result 0 is hidden and Result 5
                ' is shown; in every other view mode the field is shown.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.EditShowOnlyNotZero
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Result = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any other visibility setting hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Result_ToolTip As String
        Get
            Dim _ToolTip As String = UserDefinedToolTip("Result")
            If _ToolTip = "" Then
                _ToolTip = "Enter Result"
            End If
            Return _ToolTip

        End Get
    End Property
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A user width applies only when it is positive, so 0 or a negative value yields the
            ' default of 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight As Integer
        Get
            ' As with the width, a user height of zero or less falls back to 300.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get

    End Property
    Public ReadOnly Property ParentContainerViewModel As Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get

    End Property

    Public Sub New(ByVal ParentCollection As Application_CheckForDuplicateApplicationViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()

        ' In design mode the row keeps no collection, is not attached and joins no list.
        If Not Core.ViewModels.Bootstrapper.isDesignMode Then
            Me.ParentCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.vmList.Add(Me)
        End If

        ViewModelInitialisation()

    End Sub

    Private Sub ViewModelInitialisation()

        SelectedTabIndex = 0

        ItemTypeDsc = "Application_CheckForDuplicateApplications"

        ' The menu toolbar is defined only at run time; the tab index and item type text are set
        ' either way.
        If Not Core.ViewModels.Bootstrapper.isDesignMode Then DefineMenuToolBar()

    End Sub


    Public Shared ReadOnly Property Application_CheckForDuplicateApplicationViewModel_DesignMode As Application_CheckForDuplicateApplicationViewModel
        Get
            ' Outside design mode, this sample row is attached to the fresh, empty collection it
            ' is built with.
            Dim m As New Application_CheckForDuplicateApplicationViewModel(New Application_CheckForDuplicateApplicationViewModelCollection, True)
            Dim d As New Models.Application_CheckForDuplicateApplicationModel
            m.ItemModel = d
            Return m
        End Get
    End Property


End Class
