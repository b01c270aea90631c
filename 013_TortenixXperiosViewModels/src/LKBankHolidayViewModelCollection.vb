' Keeps the bank-holiday lookup list as view models and gives a filtered view of it for binding.
' LoadLookupItemsAsync fetches models through BankHolidayProxy. It wraps each model in an
' LKBankHolidayViewModel that points back here through ParentCollection, and replaces VMLK with
' the result. It may then auto-select an item, and it always raises a change for VMFilteredLK.
' SetSelectedAsync reads VMFilteredLK, so it only finds items after a load has filled VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKBankHolidayViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Internal Data Objects"
    Private m_vmLK As ObservableCollection(Of LKBankHolidayViewModel)
#End Region '/Internal Data Objects

#Region "Public Properties"
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKBankHolidayViewModel)
        Get
            ' A GUID string is 36 characters, 32 hex digits in 8-4-4-4-12 groups with the first
            ' hyphen at index 8, so a filter in that shape that parses as a GUID selects by ID
            ' instead of by text.
            Dim FilterID As Guid
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, FilterID) Then
                'The GUID SELECTED
                Return VMLK.Where(Function(x) x.ID = FilterID)
            Else
                'The Filter is NOT a Guid so do string processing
                Try
                    ' When there is no list yet, this branch returns Nothing.
                    If VMLK Is Nothing Then
                        Return Nothing
                    Else
                        Dim Result As IEnumerable(Of LKBankHolidayViewModel) = GetFilteredLKList()
                        ' If GetFilteredLKList gives Nothing, the full unfiltered list is shown
                        ' instead of an empty one.
                        If Not Result Is Nothing Then
                            Return Result
                        Else
                            Return VMLK
                        End If

                    End If
                Catch ex As Exception
                    ' Any failure while filtering yields Nothing, so bound views show no rows
                    ' rather than throwing.
                    Return Nothing
                End Try
            End If
        End Get
    End Property


    Public Property VMLK As ObservableCollection(Of LKBankHolidayViewModel)
        Get
            Return m_vmLK
        End Get
        Set
            ' The handler is moved from the old collection to the new one so that a replaced list
            ' stops calling ListChanged.
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = Value

            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
#End Region '/Public Properties

#Region "Public Methods"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID not in the list makes FirstOrDefault return Nothing, and ?. then skips the call.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim OperationResult As ServerLKModelListReplyContext(Of LKBankHolidayModel) = Await New BankHolidayProxy().BankHolidayLookupAsync(Predicate)

        ' A failed load still leaves an empty, non-null list, so the Count check below works. The
        ' failed reply is still returned to the caller.
        If Not OperationResult.Success Then
            VMLK = New ObservableCollection(Of LKBankHolidayViewModel)
        Else
            VMLK = New ObservableCollection(Of LKBankHolidayViewModel)
            For Each Model In OperationResult.ModelList
                VMLK.Add(New LKBankHolidayViewModel() With {.LKBankHolidayModel = Model, .ParentCollection = Me})
            Next
        End If

        ' An index of -1 asks for the first shown, non-archived item rather than a position.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged(NameOf(VMFilteredLK))

        Return OperationResult
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If no item qualifies, FirstOrDefault passes Nothing as the current view model.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

        Return
    End Function


#End Region '/Public Methods
End Class
