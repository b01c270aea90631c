' Keeps a lookup list of teacher view models fetched through the teacher proxy, and shows a
' filtered view of it based on the LKFilter text. LoadLookupItemsAsync replaces VMLK with a new
' collection whose items point back to this collection. If AutoSelect is set, it then reselects
' the current item and raises a change notice for VMFilteredLK. VMFilteredLK matches by ID when
' the filter is GUID text; otherwise it uses GetFilteredLKList's name-prefix match, capped at
' LookupTakeNo. Selection indices refer to the filtered view, not to VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKTeacherViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTeacherViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 that parses as GUID text
            ' selects by record ID instead of by name.
            Dim filterID As Guid
            ' The length test runs first, which keeps Substring(8, 1) in range for shorter
            ' filters.
            If Me.VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, filterID) Then
                Return Me.VMLK.Where(Function(x) x.ID = filterID)
            Else
                Try

                    If Me.VMLK Is Nothing Then Return Nothing

                    ' A non-Nothing result from the name filter wins; VMLK is returned whole only
                    ' when that result is Nothing.
                    Dim lst As IEnumerable(Of LKTeacherViewModel) = GetFilteredLKList()

                    If lst IsNot Nothing Then Return lst

                    Return Me.VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Dim m_vmLK As ObservableCollection(Of LKTeacherViewModel)

    Public Property VMLK As ObservableCollection(Of LKTeacherViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTeacherViewModel))
            ' The old collection is unhooked before the swap, so a replaced collection stops
            ' calling ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

#End Region

#Region "Methods"

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' The null-conditional call makes this a no-op when no item has the given ID.
        Me.VMLK _
            .Where(Function(x) x.ID = ID) _
            .FirstOrDefault?.LookupChanged("")

    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' The text before the first space is matched as a prefix of FirstName, and the rest as a
        ' prefix of LastName. For example, "jo sm" matches FirstName starting "jo" and LastName
        ' starting "sm".
        If Me.LKFilter.Contains(" "c) Then
            Dim lastName As String = Me.LKFilter.Substring(0, Me.LKFilter.IndexOf(" ")).ToLower
            Dim firstName As String = Me.LKFilter.Substring(Me.LKFilter.IndexOf(" ") + 1).ToLower

            Return Me.VMLK _
                .Where(Function(x) x.FirstName.ToLower.StartsWith(lastName, StringComparison.CurrentCultureIgnoreCase) And
                                   x.LastName.ToLower.StartsWith(firstName)) _
                .Take(XperiosViewModel.LookupTakeNo)

        Else
            ' With no space, the whole filter is matched case-insensitively as a LastName prefix.
            Return Me.VMLK _
                .Where(Function(x) x.LastName.ToLower.StartsWith(Me.LKFilter.ToLower, StringComparison.CurrentCultureIgnoreCase)) _
                .Take(XperiosViewModel.LookupTakeNo)
        End If
    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the Teachers Last Name or The First few of the First and Last both separated by a space to filter this list."
    End Function

#End Region

#Region "Async Methods"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim Response As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New DataProxy.TeacherProxy().TeacherLookupAsync(Predicate)

        ' On failure VMLK becomes empty rather than Nothing, and the failed reply is still
        ' returned to the caller.
        If Response.Success = False Then
            Me.VMLK = New ObservableCollection(Of LKTeacherViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKTeacherViewModel)
            For Each mdl As LKTeacherModel In Response.ModelList
                Me.VMLK.Add(New LKTeacherViewModel With {
                            .LKTeacherModel = mdl,
                            .ParentCollection = Me
                            })
            Next
        End If

        If Me.AutoSelect Then
            If Me.VMLK.Count > 0 Then
                Await Me.SetSelectedAsync(-1)
            End If
        End If

        RaisePropertyChanged("VMFilteredLK")

        Return Response
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' Comparing with a Nothing CurrentLKModel gives Nothing, which If turns into False;
            ' with no match, Nothing is passed on.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' Index counts positions within the filtered sequence.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If

    End Function

#End Region

End Class
