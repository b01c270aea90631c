' Keeps the discount-code lookup list for a picker and exposes a filtered, size-capped view of it.
' LoadLookupItemsAsync fetches models through DiscountCodeProxy, wraps each one in an
' LKDiscountCodeViewModel that points back to this collection, and stores the results in VMLK. It
' can then select an item and announces VMFilteredLK so that bound views query it again.
' VMFilteredLK is computed on each read from VMLK, LKFilter and the XperiosViewModel settings, so
' it holds no state of its own.
#Region " Imports "

Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

#End Region

Public Class LKDiscountCodeViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Constructors "

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns Nothing when VMLK is Nothing or when the non-GUID path throws, and returns a
    ''' sequence in every other case. Every non-GUID result is capped at LookupTakeNo items.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDiscountCodeViewModel)
        Get

            ' A filter that is 36 characters long with "-" at index 8 is treated as an ID search
            ' instead of a prefix search.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8,1) = "-" Then
                If VMLK Is Nothing Then Return Nothing
                Dim _id As Guid
                ' If the text has the right shape but is not a valid GUID, _isId is False and the
                ' result is empty.
                Dim _isId = Guid.TryParse(LKFilter, _id)
                Return VMLK.Where(
                    Function(x)
                        Return (_isId AndAlso x.ID = _id)
                    End Function)
            End If

            Try
                If VMLK Is Nothing Then Return Nothing

                ' Any list that GetFilteredLKList returns takes priority, and the prefix match
                ' below is used only when it returns Nothing.
                Dim _vmLK = GetFilteredLKList()

                If _vmLK IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return _vmLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        ' An entry counts as archived when its Archive flag is set.
                        Return _vmLK.Where(Function(x) Not CType(x, LKDiscountCodeViewModel).LKDiscountCodeModel.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    ' The match is a case-insensitive prefix match: "sum" matches "SUMMER10" and
                    ' "Summer20" but not "XSUM5".
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Where(
                            Function(x)
                                Return (x.DiscountCode.ToLower.StartsWith(LKFilter.ToLower))
                            End Function) _
                            .Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(
                            Function(x)
                                Return (x.DiscountCode.ToLower.StartsWith(LKFilter.ToLower) _
                                    AndAlso Not x.LKDiscountCodeModel.Archive)
                            End Function) _
                            .Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKDiscountCodeViewModel)
    Public Property VMLK As ObservableCollection(Of LKDiscountCodeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKDiscountCodeViewModel))
            ' The handler is moved from the old collection to the new one, so only the current
            ' collection stays subscribed.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#Region " Methods "

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' When no item has this ID, nothing happens.
        Dim vm = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If vm IsNot Nothing Then vm.LookupChanged("")
    End Sub


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim _result = Await New DiscountCodeProxy().DiscountCodeLookupAsync(Predicate)

        If Not _result.Success Then
            ' A failed reply still replaces the list with an empty collection, so earlier entries
            ' are cleared.
            VMLK = New ObservableCollection(Of LKDiscountCodeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDiscountCodeViewModel)
            For Each lookupItem As LKDiscountCodeModel In _result.ModelList
                ' Items are added after VMLK has been assigned, so each Add raises
                ' CollectionChanged on the subscribed collection.
                VMLK.Add(New LKDiscountCodeViewModel With {.LKDiscountCodeModel = lookupItem, .ParentCollection = Me})
            Next
        End If

        ' Passing -1 selects the preset item given by OptionalSelectedID or OptionalSelectedName.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        ' VMFilteredLK is derived from VMLK and raises no notification itself, so it is announced
        ' here.
        RaisePropertyChanged("VMFilteredLK")

        Return _result

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        Try
            ' The search runs within the filtered view, not the whole VMLK, so a preset that the
            ' filter excludes is not found.
            If Index = -1 Then
                Await SetCurrentLKViewModelAsync(VMFilteredLK _
                    .Where(Function(x)
                        Return (x.ID = OptionalSelectedID OrElse x.LKDiscountCodeModel.DiscountCode = OptionalSelectedName)
                    End Function).FirstOrDefault)
            Else
                ' Index counts positions in the filtered view: with three matches, 1 picks the
                ' second. An index out of range passes Nothing.
                Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
            End If
        Catch
        End Try
    End Function

#End Region

#End Region

    ''' <summary>
    ''' The discount code that SetSelectedAsync(-1) selects when the list loads: by its ID or by
    ''' its code. Neither is set by default, so nothing is selected.
    ''' </summary>
    Public Property OptionalSelectedID As Guid
    ''' <summary>
    ''' Compared with "=", which is exact and case-sensitive, unlike the lowercase prefix match in
    ''' VMFilteredLK.
    ''' </summary>
    Public Property OptionalSelectedName As String

End Class
