' Adds to SLAViewModel a nested enumeration of list lookups, where one lookup can be named two
' ways.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Enums
Imports Tortenix.Xperios.DataProxy
#If NET5_0_OR_GREATER Then
Imports Tortenix.Xperios.Client
#End If
Imports System.Threading.Tasks

Partial Public Class SLAViewModel

    Public Enum VMSLAListLookupEnum

        AcademicYearTerm

        ''' <summary>
        ''' Takes the same underlying value as AcademicYearTerm, so the two names compare equal and
        ''' are interchangeable.
        ''' </summary>
        AcademicYearTermLK = AcademicYearTerm
    End Enum



End Class
