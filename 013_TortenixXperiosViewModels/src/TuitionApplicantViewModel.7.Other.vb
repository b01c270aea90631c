' Lines of another version moved out of TuitionApplicantViewModel.7.vb (out of the build, see the vbproj)
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Any mask passed in is replaced, so every fetch uses ItemIncludeDefault.
        IncludeDependantsMask = ItemIncludeDefault

        Dim response As ServerReplyContext = Await ItemHandlerObj.GetItemAsync(ItemTypes.ItemType_TuitionApplicants, Me, IncludeDependantsMask)

        Return response

    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        IncludeDependantsMask = ItemIncludeDefault

        Dim response As ServerReplyContext = Await ItemHandlerObj.GetItemAsync(ItemTypes.ItemType_TuitionApplicants, Me, ID, IncludeDependantsMask)

        Return response

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        If LKViewModel Is Nothing Then

            Dim LKBaseViewModel As ILKBaseViewModel = PupilActivityLK.GetLookupItem(ItemTypes.ItemType_TuitionApplicants, New Guid, LKItemId.TuitionApplicant_Flag)

        End If

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Return Await ItemHandlerObj.SaveItemAsync(ItemTypes.ItemType_TuitionApplicants, Me)
    End Function

    Public Async Function UpdateLKDataAsync(ByVal TuitionApplicantProxy As TuitionApplicantProxy) As Task

        ' Requires LKViewModel to be a LKTuitionApplicantViewModel; Nothing makes the member
        ' access throw, and another type makes CType throw.
        Dim LKTuitionApplicant As LKTuitionApplicantModel = CType(LKViewModel, LKTuitionApplicantViewModel).LKTuitionApplicantModel
        LKTuitionApplicantObject.UpdateLKModel(LKTuitionApplicant, TuitionApplicantProxy)

    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Dim LKObj As LKTuitionApplicantModel = Nothing
        LKObj = Await LookupHandlerObj.LoadTuitionApplicantListLookupAsync(LKTuitionApplicantObject.MasterListName)

    End Function

End Class
