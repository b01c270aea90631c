Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices

' The academic year terms as an SLA's loaders read them from its record card's root (SLAViewModel.LoadRelated*DataAsync).
Partial Public Class LKAcademicYearTermViewModelCollection

    ''' <summary>
    ''' The loaded terms; none before a load.
    ''' </summary>
    Public ReadOnly Property VmList As IEnumerable(Of LKAcademicYearTermViewModel)
        Get
            Return If(VMLK, New ObservableCollection(Of LKAcademicYearTermViewModel))
        End Get
    End Property

End Class

Public Module RootAcademicYearTermExtensions

    ''' <summary>
    ''' The root's academic year terms: its own AcademicYearTermLK where it holds one, else the
    ''' terms read through the academic year term lookup.
    ''' </summary>
    <Extension>
    Public Function LKAcademicYearTermViewModelCollection(RootViewModel As IUpdateableViewModel) As LKAcademicYearTermViewModelCollection
        Dim Collection As New LKAcademicYearTermViewModelCollection With {.AutoSelect = False}
        Dim Terms = TryCast(RootViewModel?.GetValue("AcademicYearTermLK"), IEnumerable(Of LKAcademicYearTermViewModel))
        If Terms IsNot Nothing Then
            Collection.VMLK = New ObservableCollection(Of LKAcademicYearTermViewModel)(Terms)
        Else
            Task.Run(Function() Collection.LoadLookupItemsAsync()).GetAwaiter().GetResult()
        End If
        Return Collection
    End Function

End Module
