Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' The dependants every read of the card includes (GetItemAsync): the record alone; its lookups
    ''' load through LoadLookupsAsync.
    ''' </summary>
    Private Const ItemIncludeDefault As Integer = 0

    ''' <summary>
    ''' Loads and saves the card (ItemHandler.vb).
    ''' </summary>
    Private ReadOnly Property ItemHandlerObj As New ItemHandler

    ''' <summary>
    ''' Loads the card's lookups (ItemHandler.vb).
    ''' </summary>
    Private ReadOnly Property LookupHandlerObj As LookupHandler
        Get
            Return New LookupHandler(Me)
        End Get
    End Property

    ''' <summary>
    ''' Reads the lookup rows the card holds (ItemHandler.vb).
    ''' </summary>
    Private ReadOnly Property PupilActivityLK As LookupHandler
        Get
            Return New LookupHandler(Me)
        End Get
    End Property

    ''' <summary>
    ''' The pupil activity lookup lists (PupilActivityViewModel.LoadLookupsAsync) that the card's
    ''' lookup handler loads.
    ''' </summary>
    Friend Function LoadPupilActivityLookupsAsync() As Task(Of Boolean)
        Return MyBase.LoadLookupsAsync()
    End Function

End Class
