' Declares three integer enums nested in the prospectus item collection: display templates, lookup
' lists for academic year and term, and prospectus tab positions.
Imports Tortenix.Xperios.Enums
Imports Tortenix.Xperios.Interfaces
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

#Region "Nested Enums"
    ''' <summary>
    ''' Empty is 0, so an unassigned field of this enum reads as Empty.
    ''' </summary>
    Public Enum DisplayTemplateEnum As Integer
        Empty = 0
        TabView = 1
        TabEdit = 2
    End Enum
    Public Enum VMProspectusItemListLookupEnum As Integer
        AcademicYear = 0
        AcademicYearTerm = 1
    End Enum
    ''' <summary>
    ''' Values run 0 to 3 with no gaps, matching zero-based tab positions.
    ''' </summary>
    Public Enum ProspectusTabIndexEnum As Integer
        Detail = 0
        Description = 1
        Subjects = 2
        Languages = 3
    End Enum
#End Region

End Class
