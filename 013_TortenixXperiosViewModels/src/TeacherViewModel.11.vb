' Loads a teacher and, on request, its contracts and activities into this view model through the
' teacher data proxy. GetItemAsync stores the dependants mask, returns early when no update is
' required, then loads lookups, fetches the model and loads linked tables. LoadLinkedTablesAsync
' reads the stored mask and ItemModel, so it must run after both are set. GetLookupItemAsync
' fetches only the lookup part of the teacher.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherViewModel
    Implements IContactTypeViewModel, IActivityClientViewModel

#Region " Overrides "

#Region " GetItemAsync "

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored on the instance because LoadLinkedTablesAsync reads the mask rather than taking
        ' it as a parameter.
        Me.IncludeDependantsMask = IncludeDependantsMask

        Dim MustLoadLookups As Boolean
        MustLoadLookups = Await UpdateRequiredAsync
        ' When no update is required, an empty reply comes back and ItemModel is not touched.
        If MustLoadLookups = False Then Return New ServerReplyContext

        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        Dim GetTeacherModelReplyContext As ServerModelReplyContext(Of Models.TeacherModel)
        GetTeacherModelReplyContext = Await New DataProxy.TeacherProxy(UseMaster, False).GetTeacherModelAsync(ID, Me.IncludeDependantsMask, IncludeContact)

        If GetTeacherModelReplyContext.Success Then
            ' A successful call with no model becomes a failure with a not-found error, so callers
            ' see Success as False.
            If GetTeacherModelReplyContext.Model Is Nothing Then
                GetTeacherModelReplyContext.ResultInformation = ""
                GetTeacherModelReplyContext.Success = False
                GetTeacherModelReplyContext.ErrorContext = New ErrorContext(String.Format("Teacher with ID {0} not found", ID), "", "")
                Return GetTeacherModelReplyContext.ToServerReplyContext
            Else
                ItemModel = GetTeacherModelReplyContext.Model
            End If

            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Cleared last so that filling the dependant collections does not leave the item
            ' marked as edited.
            Me.Modified = False

        End If
        ' A failed proxy reply is passed on unchanged and ItemModel keeps its previous value.
        Return GetTeacherModelReplyContext.ToServerReplyContext
    End Function

#End Region

#Region " GetLookupItemAsync "

    ''' <summary>
    ''' Get the Lookupitem part of the Teacher
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' While LKViewModel is set, the lookup is not fetched again.
        If Me.LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Dim GetTeacherLookupItemReplyContext As ServerLKModelReplyContext(Of Models.LKTeacherModel)
        Using TeacherProxy As New DataProxy.TeacherProxy(UseMaster, False)
            GetTeacherLookupItemReplyContext = Await TeacherProxy.TeacherLookupItemAsync(ID)

            If GetTeacherLookupItemReplyContext.Success Then
                LKViewModel = New LKTeacherViewModel With {.LKTeacherModel = GetTeacherLookupItemReplyContext.Model}

                Await LoadLookupsAsync()
            End If
            Return GetTeacherLookupItemReplyContext
        End Using
    End Function

#End Region

#Region " LoadLinkedTablesAsync "

    ''' <summary>
    ''' Async call to load all linked tables of Teacher
    ''' </summary>
    ''' <returns>ServerReplyContext with ServerError of Success</returns>
    ''' <remarks>LoadLinkedTables calls the async methods to load the linked tables of Teacher.</remarks>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Bit 1 selects contracts and bit 2 activities; a mask of 3 loads both, and 2 loads only
        ' activities.
        If (IncludeDependantsMask And 1) Then
            Await TeacherContractViewModelCollection.LoadDependantListAsync(ItemModel.TeacherContractModels)
            TeacherContractViewModelCollection.RefreshCollectionList()
        End If
        If (IncludeDependantsMask And 2) Then
            Await TeacherActivityViewModelCollection.LoadDependantListAsync(ItemModel.TeacherActivityModels)
            TeacherActivityViewModelCollection.RefreshCollectionList()
        End If
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#End Region

End Class
