Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core


''' <summary>
''' Holds the exam-session applicants for one signed-in contact and debtor. The list is replaced
''' only when the server reply succeeds. A failed reply leaves the earlier items in place, and the
''' current record is still reset to the first item either way.
''' </summary>
Public Class ExamSessionApplicant_SelectByContactViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamSessionApplicant_SelectByContactViewModel)

#Region " Shared SelectByContactModel Business Handlers "


    '-------------------------------------------------------------------------------
    ' Standard ViewModelCollection Constructors
    '-------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New
    End Sub

        ' default constructor
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New
        ' Disable update function 
        ' Not be associated with a parent updateable viewmodel;
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        ' Not be dependancy viewmodel;
        IsDependancyViewModel = False

        ' Set Container viewmodel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Establish ViewModel object
        InitialiseViewModel()
        DefineMenuToolBar

    End Sub

    ' data entry constructor 
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing )

        ' Without an explicit MyBase.New, VB calls the parameterless base constructor before these
        ' assignments run.
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is given, the updateable parent also serves as ParentViewModel,
        ' so both refer to the same object.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End if

        ' Set Container viewmodel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Establish ViewModel object
        InitialiseViewModel()
        DefineMenuToolBar

    End Sub


    '-------------------------------------------------------------------------------
    ' Standard ViewModelCollection Methods
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    ' Add new SelectByContact existing model data
    '-------------------------------------------------------------------------------
    Public Function Add(ExamSessionApplicant_SelectByContactModel As ExamSessionApplicant_SelectByContactModel ) As ExamSessionApplicant_SelectByContactViewModel

        ' Create new ViewModel
        Dim vm = New ExamSessionApplicant_SelectByContactViewModel( Me, True) With {.ItemModel = ExamSessionApplicant_SelectByContactModel }

        ' Return new ViewModel
        Return vm

    End Function

    ' SelectByContact datasource list Model 
    Public Async Function GetItemsAsync(SignedInContactID As Guid, Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicant_SelectByContactModel  ))

        ' Call Server Proxy to get SelectByContact Model list using parameters
        Dim ServerReply = Await New ExamSessionApplicantProxy( UseMaster, False ).SelectByContactAsync(SignedInContactID, Debtor)

        ' Load the list results 
        Await LoadListAsync(ServerReply)

        ' The reply is returned whether or not it succeeded, so callers must check Success
        ' themselves. On failure the list may still hold the earlier results.
        Return ServerReply
        
    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Handle SelectByContact ModelList 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
    Private Async Function LoadListAsync(ServerReply  As ServerModelListReplyContext(Of ExamSessionApplicant_SelectByContactModel)) As Task

        ' Only if getting data
        If ServerReply.Success Then
            ' Clear current List of ViewModels after succesful return from server
            VmList.Clear
     
            ' Build list of ViewModels
            For Each Item As ExamSessionApplicant_SelectByContactModel In ServerReply.ModelList
                Dim vm = New ExamSessionApplicant_SelectByContactViewModel( Me, True ) With {.ItemModel = Item }
                ' Items are prepared one after another. Each load finishes before the next view
                ' item is built, so one slow item delays the rest and the vmList change
                ' notification.
                Await vm.InitialiseDataloadAsync
            Next

            ' notify UI of changes to vmList
            RaisePropertyChanged("vmList")
             
        End If

        ' Set Current record 
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

#End Region


End Class
