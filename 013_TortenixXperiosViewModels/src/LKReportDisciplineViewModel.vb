' Supplies the lookup list of report disciplines, with a collection view model that loads records
' through ReportDisciplineProxy, wraps each one in an item view model and exposes a filtered,
' capped view for lookup controls. LoadLookupItemsAsync replaces VMLK as a whole, may reselect the
' current item through SetSelectedAsync, and then raises change notice for VMFilteredLK so bound
' views read the filter again. VMFilteredLK matches either by record ID or by description prefix,
' following the shared IncludeArchive and LookupTakeNo settings. Each item view model reads its
' fields from its model, with design-mode placeholders, and takes per-field labels and visibility
' from user settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKReportDisciplineViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKReportDisciplineViewModel)

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKReportDisciplineViewModel)
        Get
            ' The test only checks the shape of a GUID (36 characters, dash at index 8). This
            ' branch matches by record ID and applies neither the archive rule nor
            ' the LookupTakeNo cap.
            If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then 'If we have a guid, we are need to change the query that fetches the data
                ' Both sides are lowercased, so a GUID typed in upper case still matches the
                ' lowercase form that Guid.ToString produces.
                Return Me.VMLK.Where(Function(x) x.ID.ToString().ToLower = Me.LKFilter.ToLower)
            Else

                Try
                    If Me.VMLK Is Nothing Then
                        Return Nothing
                    End If
                    ' A list from GetFilteredLKList takes precedence; the prefix search on
                    ' DisciplineDsc below runs only when it returns Nothing.
                    Dim sortedList As IEnumerable(Of LKReportDisciplineViewModel) = Me.GetFilteredLKList()
                    If sortedList IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return sortedList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            ' Archived rows are dropped before Take, so the cap counts only live
                            ' rows. For example, with LookupTakeNo 50 and 60 matches of which 20
                            ' are archived, 40 rows come back.
                            Return sortedList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            ' The prefix match ignores case, so a filter of "ele" matches
                            ' "Electrical" but not "Selection".
                            Return Me.VMLK.Where(Function(x) x.DisciplineDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return Me.VMLK.Where(Function(x) (x.DisciplineDsc.ToLower.StartsWith(Me.LKFilter.ToLower) And x.Archive = False)).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    End If

                Catch ex As Exception
                    ' Where and Take are deferred, so this catch covers only errors raised while
                    ' the query is being built, not errors raised when the caller enumerates it.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced collection no longer holds a handler into this view model.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKReportDisciplineViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportDisciplineViewModel))
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The item is found by ID in the full VMLK list, not in the filtered view. When no item
    ''' matches, the null-conditional call does nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim dataToChange As LKReportDisciplineViewModel = Me.VMLK.
            Where(Function(x) x.ID = ID).FirstOrDefault()
        dataToChange?.LookupChanged("")
    End Sub

#Region "LK and templates"

    ''' <summary>
    ''' The proxy reply is returned unchanged, so callers can tell a failed load apart from an empty
    ''' result, even though both leave VMLK as a new empty collection.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim loadItem = Await New ReportDisciplineProxy().ReportDisciplineLookupAsync(Predicate)

        If Not loadItem.Success Then 'IF loading fails, the list loading fails
            Me.VMLK = New ObservableCollection(Of LKReportDisciplineViewModel)
        Else

            Me.VMLK = New ObservableCollection(Of LKReportDisciplineViewModel)
            For Each item In loadItem.ModelList

                ' Each item gets a back-reference to this collection through ParentCollection.
                Me.VMLK.Add(New LKReportDisciplineViewModel With {.LKReportDisciplineModel = item, .ParentCollection = Me})
            Next
        End If

        ' Reselection runs only after VMLK is fully rebuilt, because SetSelectedAsync searches the
        ' filtered view of the new list.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        End If
        ' Raised last, so views bound to the filtered list read it only after loading and any
        ' reselection are done.
        Me.RaisePropertyChanged(NameOf(VMFilteredLK))

        Return loadItem

    End Function

    ''' <summary>
    ''' An index of -1 means: find the item whose ID equals CurrentLKModel's ID. Any other index
    ''' picks that position in VMFilteredLK, and ElementAtOrDefault gives Nothing when the index is
    ''' out of range.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' If CurrentLKModel is Nothing, the comparison yields Nothing and If turns it into
            ' False, so no item matches and Nothing is passed on.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault())

        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function


#End Region

End Class

#Region "LKViewModels"


''' <summary>
''' Wraps one report discipline model, held in the base LKBaseModel, and exposes its fields with
''' labels and visibility flags for binding.
''' </summary>
Public Class LKReportDisciplineViewModel
    Inherits LKBaseViewModel
    Implements ILKReportDisciplineViewModel

#Region "ModelLoaders"

    ''' <summary>
    ''' The value is stored in the base LKBaseModel, so base-class logic and this typed property
    ''' always see the same model.
    ''' </summary>
    Public Overloads Property LKReportDisciplineModel() As LKReportDisciplineModel Implements ILKReportDisciplineViewModel.LKReportDisciplineModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(ByVal value As LKReportDisciplineModel)
            Me.LKBaseModel = value
            RaisePropertyChanged(NameOf(LKReportDisciplineModel))
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Design mode or a missing model gives a fixed placeholder ID instead of a null dereference.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKReportDisciplineModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.LKReportDisciplineModel.ID
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_Label() As String
        Get
            Dim ret As String = ""
            ' A user-defined label, returned through ret, wins. Otherwise the language table is
            ' used, with the English text as its default.
            If Not Me.UserGetLabelDsc("ReportDiscipline", ret) Then
                Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ReportDiscipline_Visible() As Boolean
        Get
            ' Show and Notspecified both display the field; Hide and any other value hide it.
            Select Case Me.UserCodeCheckVisibility("ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DisciplineDsc() As String Implements ILKReportDisciplineViewModel.DisciplineDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKReportDisciplineModel Is Nothing Then
                Return "(DisciplineDsc Value)"
            End If
            Return Me.LKReportDisciplineModel.DisciplineDsc
        End Get
    End Property

    Public ReadOnly Property DisciplineDsc_Label() As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(DisciplineDsc), ret) Then
                Return XperiosLanguage.GetLanguageString(NameOf(DisciplineDsc), "Discipline")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property DisciplineDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(DisciplineDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no user setting exists, the field is shown only if the description has
                    ' text.
                    If Me.DisciplineDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An item with no model reports False, so it passes the non-archive filter in VMFilteredLK.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKReportDisciplineModel Is Nothing Then
                Return False
            End If
            Return Me.LKReportDisciplineModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Archive), ret) Then
                Return XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A blank display name from GetDisplayName falls back to the discipline description.
            Dim dspName As String = Me.GetDisplayName()
            If dspName = "" Then
                Return DisciplineDsc
            End If
            Return dspName
        End Get
    End Property

#Region "Replay"


    ''' <summary>
    ''' Fetches only when no model is attached yet. The ID argument, not this item's ID property,
    ''' selects the record. On failure the model stays Nothing and the proxy's error is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        If Me.LKReportDisciplineModel Is Nothing Then
            Dim loadreply = Await New ReportDisciplineProxy().ReportDisciplineLookupItemAsync(ID)
            If Not loadreply.Success Then 'IF loading fails, the list loading fails
                Return loadreply.ToServerReplyContext()
            End If
            Me.LKReportDisciplineModel = loadreply.Model
        End If


        ' An already-loaded item and a successful fetch both return a new default
        ' ServerReplyContext.
        Return New ServerReplyContext()
    End Function

#End Region
End Class

#End Region
