''' <summary>
''' The kinds of record the item and lookup handlers serve (TuitionApplicantViewModel.7).
''' </summary>
Public Enum ItemTypes
    ItemType_TuitionApplicants
End Enum

''' <summary>
''' The lookup rows a lookup read asks for (PupilActivityLK.GetLookupItem).
''' </summary>
<Flags>
Public Enum LKItemId
    TuitionApplicant_Flag = 1
End Enum

''' <summary>
''' The tuition applicant lookup: the name of its master list, the list a card's lookup handler
''' loads (LoadTuitionApplicantListLookupAsync).
''' </summary>
Public NotInheritable Class LKTuitionApplicantObject
    Public Const MasterListName As String = "TuitionApplicant"
End Class

''' <summary>
''' Loads and saves a tuition application's card (TuitionApplicantViewModel.GetItemAsync and
''' SaveDataAsync) through TuitionApplicantProxy.
''' </summary>
Public Class ItemHandler

    ''' <summary>
    ''' Reads the card's own record again (its ID).
    ''' </summary>
    Public Async Function GetItemAsync(ItemType As ItemTypes, ViewModel As TuitionApplicantViewModel, IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
        Return Await GetItemAsync(ItemType, ViewModel, ViewModel.ID, IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Reads the record with the given ID into the card: its lookups first when the card stands
    ''' alone (no parent collection), then the record, its linked tables and the after-read step;
    ''' a record the server does not hold is a failure.
    ''' </summary>
    Public Async Function GetItemAsync(ItemType As ItemTypes, ViewModel As TuitionApplicantViewModel, ID As Guid, IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
        ViewModel.IncludeDependantsMask = IncludeDependantsMask
        If Not Await ViewModel.UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If

        If ViewModel.ParentCollection Is Nothing Then
            Await ViewModel.LoadLookupsAsync()
        End If

        ViewModel.BeforeGetItem()

        Dim serverReply As ServerModelReplyContext(Of TuitionApplicantModel) = Await New TuitionApplicantProxy(ViewModel.UseMaster, False).GetTuitionApplicantModelAsync(ID)
        If Not serverReply.Success Then Return serverReply.ToServerReplyContext

        If serverReply.Model Is Nothing Then
            serverReply.ResultInformation = ""
            serverReply.Success = False
            serverReply.ErrorContext = New ErrorContext(String.Format("TuitionApplicant with ID {0} not found", ID), "", "")
            Return serverReply.ToServerReplyContext()
        End If

        ViewModel.ItemModel = serverReply.Model

        Await CType(ViewModel, IListModifyItemBaseViewModel).LoadLinkedTablesAsync()
        Await ViewModel.AfterGetItemAsync()

        ' Cleared last, so values set while loading do not count as edits.
        ViewModel.Modified = False

        Return serverReply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' Saves the card's record between its before- and after-update steps; each step runs only if
    ''' the one before succeeded, and the first failing reply is returned.
    ''' </summary>
    Public Async Function SaveItemAsync(ItemType As ItemTypes, ViewModel As TuitionApplicantViewModel) As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext = Await ViewModel.BeforeUpdateUserCodeAsync()
        If Result.Success Then
            Result = Await New TuitionApplicantProxy(ViewModel.UseMaster, False).UpdateTuitionApplicantModelAsync(ViewModel.ItemModel)
            If Result.Success Then
                Result = Await ViewModel.AfterUpdateUserCodeAsync()
                If Result.Success Then ViewModel.Modified = False
            End If
        End If
        Return Result
    End Function

End Class

''' <summary>
''' The lookups of one tuition application's card.
''' </summary>
Public Class LookupHandler

    Private ReadOnly m_ViewModel As TuitionApplicantViewModel

    Public Sub New(ViewModel As TuitionApplicantViewModel)
        m_ViewModel = ViewModel
    End Sub

    ''' <summary>
    ''' Loads the lookup lists the card shows (the pupil activity lists of PupilActivityViewModel)
    ''' and hands back the card's own row of the tuition applicant list (ListName), Nothing when the
    ''' card has none.
    ''' </summary>
    Public Async Function LoadTuitionApplicantListLookupAsync(ListName As String) As Task(Of LKTuitionApplicantModel)
        Await m_ViewModel.LoadPupilActivityLookupsAsync()
        Return m_ViewModel.LKTuitionApplicantViewModel?.LKTuitionApplicantModel
    End Function

    ''' <summary>
    ''' The lookup row of the item with the given ID that the card holds: its own row when it is
    ''' that item, else Nothing.
    ''' </summary>
    Public Function GetLookupItem(ItemType As ItemTypes, ID As Guid, Fields As LKItemId) As ILKBaseViewModel
        Dim Row As LKTuitionApplicantViewModel = m_ViewModel.LKTuitionApplicantViewModel
        If Row?.LKTuitionApplicantModel IsNot Nothing AndAlso Row.LKTuitionApplicantModel.ID = ID Then Return Row
        Return Nothing
    End Function

End Class
