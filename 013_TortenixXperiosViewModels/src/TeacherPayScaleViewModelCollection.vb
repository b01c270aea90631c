Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The pay scales of a teacher contract, held as a dependant list of the TeacherContractViewModel
''' (loaded with the contract and saved through its model).
''' </summary>
Public Class TeacherPayScaleViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherPayScaleViewModel)

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "Lookups"

    Private m_PayScaleLK As List(Of LKPayScaleViewModel)
    ''' <summary>
    ''' In dependency mode the list comes from the parent's "PayScaleLK".
    ''' </summary>
    Public Property PayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKPayScaleViewModel))("PayScaleLK")
            Else
                Return m_PayScaleLK
            End If
        End Get
        Set(value As List(Of LKPayScaleViewModel))
            m_PayScaleLK = value
        End Set
    End Property

#End Region

#Region "Get Lookup"

    Public Async Function GetLookupByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using dpTeacherPayScale As New TeacherPayScaleProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            Dim ServerReply = Await dpTeacherPayScale.TeacherPayScaleLookupByTeacherContractAsync(TeacherContract)

            If ServerReply.Success Then
                For Each LKTeacherPayScale In ServerReply.ModelList
                    If ClearList = False AndAlso VmList.Any(Function(x) x.TeacherPayscale = LKTeacherPayScale.TeacherPayscale) Then
                        Continue For
                    End If

                    'Make sure the ItemModel is nothing so the ViewModel knows its a Lookupitem
                    Dim NewTeacherPayScaleViewModel As New TeacherPayScaleViewModel(Me, True, Nothing, New LKTeacherPayScaleViewModel With {.LKTeacherPayScaleModel = LKTeacherPayScale}, False)

                    Await NewTeacherPayScaleViewModel.InitialiseDataloadAsync()
                Next
            End If
        End Using

        Return New ServerReplyContext()
    End Function

#End Region

#Region "Receive List By Dependancy"

    Public Async Function GetItemsByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayScaleModel))
        Dim ServerReply As ServerModelListReplyContext(Of TeacherPayScaleModel)

        Using DataProxy As New TeacherPayScaleProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            ServerReply = Await DataProxy.GetTeacherPayScaleModelListByTeacherContractAsync(TeacherContract)
        End Using
        Await LoadListAsync(ServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

#End Region

    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherPayScaleModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If

            For Each TeacherPayScale In ServerReply.ModelList
                Await New TeacherPayScaleViewModel(Me, True, TeacherPayScale, Nothing, False).InitialiseDataloadAsync()
            Next

            'Raise all property changed events on the collection.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    Public Async Function LoadDependantListAsync(ItemList As List(Of TeacherPayScaleModel)) As Task
        For Each TeacherPayScale In ItemList
            'Reuse the ViewModel made by the lookup load, else create one.
            Dim vmNew = (From x In VmList
                         Where x.TeacherPayscale = TeacherPayScale.TeacherPayscale).FirstOrDefault

            If vmNew Is Nothing Then
                vmNew = New TeacherPayScaleViewModel(Me, True, TeacherPayScale, Nothing, False)
            Else
                vmNew.ItemModel = TeacherPayScale
            End If

            Await vmNew.InitialiseDataloadAsync()
            Await vmNew.GetLinkedTablesAsync
        Next
    End Function

End Class
