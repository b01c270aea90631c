' Loads the academic year and academic year term lookup lists for this view model on demand. It
' fetches each one once through its server proxy and wraps each returned model in a lookup view
' model. It then raises a property change so bound views pick up the list. A failed load shows an
' error to the user.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Web
Imports VelneNor.Sdk
Imports SkiaSharp
Imports Tortenix.Xperios.Client

''' <summary>
''' A view model for the ProspectusItem model
''' </summary>
Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Load Lookups"
    ''' <summary>
    ''' Each value picks which lookup list LoadListLookupsAsync fills.
    ''' </summary>
    Public Enum VMProspectusItemListLookupEnum
        AcademicYear = 0
        AcademicYearTerm = 1
    End Enum
    Public Async Function LoadListLookupsAsync(ListLookup As VMProspectusItemListLookupEnum) As Task
        Select Case ListLookup
            Case VMProspectusItemListLookupEnum.AcademicYear
                ' A list that is already loaded is not fetched again. A failed load leaves it
                ' Nothing, so a later call retries the server.
                If AcademicYearLK Is Nothing Then
                    ' Call proxy to get results from the server
                    Dim serverResult = Await (New AcademicYearProxy(UseMaster, False)).AcademicYearLookupAsync("")
                    ' On failure the lookup stays Nothing and no property change is raised.
                    If serverResult.Success = False Then
                        ' Raise error message to user
                        DisplayErrorMessage("Error Loading AcademicYear Lookup", serverResult.ErrorContext.ToString, True)
                    Else
                        AcademicYearLK = New List(Of LKAcademicYearViewModel)
                        For Each x In serverResult.ModelList
                            AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = x})
                        Next
                        ' The notification is raised only after every model is added, so bound
                        ' views refresh once with the full list.
                        RaisePropertyChanged(NameOf(AcademicYearLK))
                    End If
                End If
            Case VMProspectusItemListLookupEnum.AcademicYearTerm
                ' Follows the same load-once, wrap and notify steps as the AcademicYear case,
                ' using the term proxy and term lookup view model.
                If AcademicYearTermLK Is Nothing Then
                    ' Call proxy to get results from the server
                    Dim serverResult = Await (New AcademicYearTermProxy(UseMaster, False)).AcademicYearTermLookupAsync("")
                    If serverResult.Success = False Then
                        ' Raise error message to user
                        DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", serverResult.ErrorContext.ToString, True)
                    Else
                        AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                        For Each x In serverResult.ModelList
                            AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = x})
                        Next
                        RaisePropertyChanged(NameOf(AcademicYearTermLK))
                    End If
                End If
        End Select
    End Function
#End Region

End Class
