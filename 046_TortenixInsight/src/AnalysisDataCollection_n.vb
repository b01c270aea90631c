''' <summary>
''' Declares a class visible only within its assembly, holding no members or state.
''' </summary>
Friend Class AnalysisDataCollection_n

End Class
