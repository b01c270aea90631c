Imports Xunit
Imports Tortenix.CoreV4

''' <summary>
''' V4 core (044): the favourites list. Each function the user opens is counted in the function
''' log, and the favourites show the eight most used, most used first.
''' </summary>
Public Class CoreV4Tests

    <Fact>
    Public Sub FavouriteFunctions_ListTheEightMostUsedFirst()
        Dim Saved = Common.FunctionLogEntries
        Try
            Common.FunctionLogEntries = New Dictionary(Of String, Integer)
            For i As Integer = 1 To 9
                CoreFunctions.LogFunction("Function" & i)
            Next
            For i As Integer = 1 To 3
                CoreFunctions.LogFunction("Pupil")
            Next
            CoreFunctions.LogFunction("Teacher")
            CoreFunctions.LogFunction("Teacher")

            Dim Favourites = CoreFunctions.GetFavouriteFunctions()

            Assert.Equal(8, Favourites.Count)
            Assert.Equal("Pupil", Favourites(0))
            Assert.Equal("Teacher", Favourites(1))
            Assert.Equal(3, Common.FunctionLogEntries("Pupil"))
        Finally
            Common.FunctionLogEntries = Saved
        End Try
    End Sub

    <Fact>
    Public Sub CompressStream_DecompressGivesBackEveryByte()
        Dim Data = System.Text.Encoding.UTF8.GetBytes("Term report for Year 7")
        Dim Cs As New CompressStream
        Dim Zipped = Cs.Compress(New IO.MemoryStream(Data))

        Assert.Equal(Data, Cs.Decompress(Zipped))
    End Sub

End Class
