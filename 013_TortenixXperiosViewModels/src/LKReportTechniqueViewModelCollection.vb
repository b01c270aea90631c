' Holds the loaded report technique view models for a lookup control and works out which of them
' to offer. LoadLookupItemsAsync fills VMLK from the report technique proxy. VMFilteredLK narrows
' that list by a Guid, by the selected category or by a text prefix, and SetSelectedAsync hands
' the chosen entry to the base class. Changing the category or the filter mode raises a change for
' VMFilteredLK so bound lists recompute it.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKReportTechniqueViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' A filter of 36 characters with a hyphen at index 8 has the shape of a Guid string like
    ''' xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx. It matches on ID case-insensitively, with no archive
    ''' rule or take limit. Otherwise a category list from GetFilteredLKList takes the place of the
    ''' typed text; without one, TechniqueDsc must start with the filter. Example: LookupTakeNo 20,
    ''' IncludeArchive False and 30 prefix matches of which 5 are archived give the first 20 of the
    ''' other 25.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportTechniqueViewModel)
        Get
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                'We have a Guid to search on
                'Total Filter - Return ALL

                Return VMLK.Where(Function(x) x.ID.ToString.ToLower = LKFilter.ToLower)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    Dim Result As IEnumerable(Of LKReportTechniqueViewModel) = GetFilteredLKList()
                    If Result IsNot Nothing Then
                        'Need to apply Show buttons
                        If XperiosViewModel.IncludeArchive Then
                            Return Result.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return Result.Where(Function(X) X.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.TechniqueDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Archive = False AndAlso x.TechniqueDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                Catch ex As Exception
                    'Downstream error - return nothing
                    Return Nothing
                End Try
            End If

        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKReportTechniqueViewModel)
    ''' <summary>
    ''' Moves the CollectionChanged subscription from the old collection to the new one, so a
    ''' replaced collection no longer calls ListChanged.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKReportTechniqueViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportTechniqueViewModel))
            'Remove any current listener
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            'Attach to New Collection if one has been setup
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)
        'Nothing to do at the moment
    End Sub

    ''' <summary>
    ''' Tells the first view model with this ID to refresh; when none matches, ?. makes the call do
    ''' nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.FirstOrDefault(Function(x) x.ID = ID)?.LookupChanged("")
    End Sub


    ''' <summary>
    ''' Both additional-filter flags of the base class start switched on for this lookup.
    ''' </summary>
    Public Sub New()
        ShowAdditionalFilterArea = True
        ShowAdditionalFilterOn = True
    End Sub

    ''' <summary>
    ''' Clears the category so the list falls back to the text filter, then raises changes for the
    ''' category and for VMFilteredLK so bindings recompute.
    ''' </summary>
    Public Overrides Sub ShowFilterChanged()
        MyBase.ShowFilterChanged()
        SelectedReportTechniqueCategory = Nothing
        RaisePropertyChanged("SelectedReportTechniqueCategory")
        RaisePropertyChanged("VMFilteredLK")
    End Sub
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return XperiosLanguage.GetLanguageString("TechniqueFilter_Label", "To find a Technique start typing.  You can also click on the Filter button to filter the Techniques by Category")
    End Function
    ''' <summary>
    ''' Returning Nothing when no category is selected tells VMFilteredLK to use the text prefix
    ''' match instead. With a category selected, items match when their category Guid equals the
    ''' selected ID.
    ''' </summary>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        'Uses the SelectedReportTechniqueCategory filter to return the correct filtered list of ReportTechniques

        If SelectedReportTechniqueCategory IsNot Nothing Then
            Return VMLK.Where(Function(x) x.ReportTechniqueCategory = SelectedReportTechniqueCategory.ID)
        Else
            'No Filter
            'Return Nothing means get standard list
            Return Nothing
        End If
    End Function

    Private m_SelectedReportTechniqueCatergory As LKReportTechniqueCategoryModel
    ''' <summary>
    ''' A real change here raises VMFilteredLK, so the bound list recomputes with the new category.
    ''' </summary>
    Public Property SelectedReportTechniqueCategory As LKReportTechniqueCategoryModel
        Get
            Return m_SelectedReportTechniqueCatergory
        End Get
        Set(value As LKReportTechniqueCategoryModel)
            If ChangePropertyValue(m_SelectedReportTechniqueCatergory, value, "") Then
                RaisePropertyChanged("SelectedReportTechniqueCatergory")
                RaisePropertyChanged("VMFilteredLK")
            End If
        End Set
    End Property

    Private _TechniqueCategoryList As List(Of LKReportTechniqueCategoryModel)
    Public Property TechniqueCategoryList As List(Of LKReportTechniqueCategoryModel)
        Get
            Return _TechniqueCategoryList
        End Get
        Set(value As List(Of LKReportTechniqueCategoryModel))
            _TechniqueCategoryList = value
        End Set
    End Property

    Public ReadOnly Property TechniqueCategory_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TechniqueCategory_Label", "Technique Category")
        End Get
    End Property

    ''' <summary>
    ''' VMLK is always replaced with a new collection, left empty when the server call fails, so
    ''' later filtering finds a collection either way. Each item gets ParentCollection set to this
    ''' collection. With AutoSelect and at least one item, index -1 selects the entry whose ID
    ''' matches the filter. SRC is returned on failure too so the caller can inspect it.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim SRC As ServerLKModelListReplyContext(Of LKReportTechniqueModel) = Await New DataProxy.ReportTechniqueProxy().ReportTechniqueLookupAsync(Predicate)

        'Turn into Model
        If Not SRC.Success Then
            VMLK = New ObservableCollection(Of LKReportTechniqueViewModel)
        Else
            VMLK = New ObservableCollection(Of LKReportTechniqueViewModel)
            For Each item In SRC.ModelList
                VMLK.Add(New LKReportTechniqueViewModel With {.LKReportTechniqueModel = item, .ParentCollection = Me})
            Next
        End If

        If AutoSelect Then
            If VMLK.Count > 0 Then
                Await SetSelectedAsync(-1)
            End If

        End If
        RaisePropertyChanged("VMFilteredLK")
        Return SRC
    End Function

    ''' <summary>
    ''' Index -1 compares ID.ToString, which .NET writes in lowercase, with LKFilter exactly. Any
    ''' other index picks from VMFilteredLK, and ElementAtOrDefault yields Nothing past the end,
    ''' which is passed on as is.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            'Item selected directly from the filter
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(X) X.ID.ToString = LKFilter).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If


    End Function

End Class
