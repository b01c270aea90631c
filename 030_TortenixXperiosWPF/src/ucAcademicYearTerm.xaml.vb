''' <summary>
''' Declares an empty code-behind class that adds no members or handlers.
''' </summary>
Class ucAcademicYearTerm

End Class
