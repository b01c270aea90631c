' Supplies a lookup list of report technique categories and its entries for the UI. The collection
' loads models through ReportTechniqueCategoryProxy into an observable list of item view models,
' each linked back to the collection, then serves a filtered and capped view of that list and
' picks the current entry from it. Each item wraps one model, returns placeholder values in design
' mode or while no model is set, and resolves per-field labels and visibility from user settings
' with language-string fallbacks. LoadLookupItemsAsync has to fill the list before the non-GUID
' filter branch or selection can yield items.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK
Imports VelneNor.SDKCore

Public Class LKReportTechniqueCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing list for VMLK; each load replaces it with a new collection instead of clearing it,
    ''' which is why the setter moves the CollectionChanged handler.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKReportTechniqueCategoryViewModel)

#Region "List Handles"
    ''' <summary>
    ''' Builds the view from the inherited GetFilteredLKList when it returns a list, and otherwise
    ''' from a case-insensitive prefix match of LKFilter against CategoryDsc. For example, filter
    ''' "ma" with IncludeArchive False and LookupTakeNo 50 yields at most 50 non-archived items
    ''' whose description starts with "ma". Where and Take are deferred, so the Try covers only
    ''' building the query, not its later enumeration.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKReportTechniqueCategoryViewModel)
        Get
            ' A filter of 36 characters with a hyphen at index 8 is taken as GUID text. This
            ' branch matches by ID only: it skips the archive filter, the
            ' LookupTakeNo limit and the Try block.
            If (LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing) Then 'daca e id
                Return VMLK.Where(Function(x) (x.ID.ToString().Equals(LKFilter, StringComparison.OrdinalIgnoreCase)))
            Else
                Try
                    If VMLK Is Nothing Then
                        Return Nothing
                    End If
                    ' CType passes Nothing through, and a Nothing result selects the prefix-match
                    ' branch below.
                    Dim items As IEnumerable(Of LKReportTechniqueCategoryViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKReportTechniqueCategoryViewModel))
                    If (items IsNot Nothing) Then
                        If (XperiosViewModel.IncludeArchive = True) Then
                            Return items.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return items.Where(Function(x) (x.Archive = False)).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    Else
                        If (XperiosViewModel.IncludeArchive = True) Then
                            Return VMLK.Where(Function(x) (x.CategoryDsc.ToLower.StartsWith(LKFilter.ToLower))).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) (x.CategoryDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    ''' <summary>
    ''' The setter unhooks the old list before hooking the new one, so a replaced list stops calling
    ''' ListChanged; the change notice lets bindings pick up the new instance.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKReportTechniqueCategoryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKReportTechniqueCategoryViewModel))
            If (m_vmLK IsNot Nothing) Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub


#End Region

    ''' <summary>
    ''' Matches by ID against the full list, not the filtered view, and tells only the first match
    ''' to refresh; nothing happens when the list is unset or no item has that ID.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Return
        Dim vmLKT = (From x As LKReportTechniqueCategoryViewModel In VMLK Where x.ID = ID).FirstOrDefault
        If vmLKT IsNot Nothing Then
            vmLKT.LookupChanged("")
        End If
    End Sub

    ''' <summary>
    ''' Always replaces VMLK, with an empty list when the server call fails, so old entries never
    ''' outlive a failed reload; the reply is returned for the caller to inspect.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim sr = Await (New ReportTechniqueCategoryProxy()).ReportTechniqueCategoryLookupAsync(Predicate)

        If (sr.Success) Then
            VMLK = New ObservableCollection(Of LKReportTechniqueCategoryViewModel)()
            For Each dep As LKReportTechniqueCategoryModel In sr.ModelList
                ' ParentCollection links each item back to this collection.
                VMLK.Add(New LKReportTechniqueCategoryViewModel() With {.LKReportTechniqueCategoryModel = dep, .ParentCollection = Me})
            Next
        Else
            VMLK = New ObservableCollection(Of LKReportTechniqueCategoryViewModel)()
        End If

        ' Auto-selection runs only when items arrived, and it passes -1 to choose the item flagged
        ' IsCurrent.
        If (Me.AutoSelect = True AndAlso Me.VMLK.Count > 0) Then
            Await SetSelectedAsync(-1)
        End If

        ' Raised after loading and any selection, so the filtered view is re-read against the new
        ' list.
        RaisePropertyChanged("VMFilteredLK")

        Return sr

    End Function


    ''' <summary>
    ''' Index -1 means the first IsCurrent item in the filtered view, or Nothing when none is
    ''' flagged; any other index counts positions in the filtered view, not in VMLK.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If (Index = -1) Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class

Public Class LKReportTechniqueCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKReportTechniqueCategoryViewModel

    ''' <summary>
    ''' The model lives in the inherited LKBaseModel; DirectCast throws if that field holds a
    ''' different model type.
    ''' </summary>
    Public Property LKReportTechniqueCategoryModel As LKReportTechniqueCategoryModel Implements ILKReportTechniqueCategoryViewModel.LKReportTechniqueCategoryModel
        Get
            Return DirectCast(LKBaseModel, LKReportTechniqueCategoryModel)
        End Get
        Set(value As LKReportTechniqueCategoryModel)
            LKBaseModel = value
            RaisePropertyChanged("LKReportTechniqueCategoryModel")
        End Set
    End Property


    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or a missing model gives a fixed placeholder ID instead of throwing.
            If (Bootstrapper.IsDesignMode OrElse LKReportTechniqueCategoryModel Is Nothing) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKReportTechniqueCategoryModel.ID
        End Get
    End Property


    Public ReadOnly Property ReportTechniqueCategory_Label As String
        Get
            Dim Lbl As String = ""
            ' A user-defined label takes priority; otherwise the language string is used, with the
            ' English text as its default.
            If (UserGetLabelDsc("ReportTechniqueCategory", Lbl)) Then
                Return Lbl
            Else
                Return XperiosLanguage.GetLanguageString("ReportTechniqueCategory", "Report Technique Category")
            End If
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueCategory_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified to True, and any other value to False.
            Select Case UserCodeCheckVisibility("ReportTechniqueCategory")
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

    Public ReadOnly Property CategoryDsc As String Implements ILKReportTechniqueCategoryViewModel.CategoryDsc
        Get
            If (Bootstrapper.IsDesignMode OrElse LKReportTechniqueCategoryModel Is Nothing) Then Return "(CategoryDsc Value)"
            Return LKReportTechniqueCategoryModel.CategoryDsc
        End Get
    End Property

    Public ReadOnly Property CategoryDsc_Label As String
        Get
            Dim Lbl As String = ""
            If (UserGetLabelDsc("CategoryDsc", Lbl)) Then
                Return Lbl
            Else
                Return XperiosLanguage.GetLanguageString("CategoryDsc", "Category")
            End If
        End Get
    End Property

    Public ReadOnly Property CategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other fields, an unspecified setting hides the description when
                    ' it is empty; in design mode the placeholder text keeps it visible.
                    If (CategoryDsc = "") Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Placeholder and model-less items count as not archived, so they pass the non-archive
            ' filter.
            If (Bootstrapper.IsDesignMode OrElse LKReportTechniqueCategoryModel Is Nothing) Then Return False
            Return LKReportTechniqueCategoryModel.Archive
        End Get
    End Property


    Public ReadOnly Property Archive_Label As String
        Get
            Dim Lbl As String = ""
            If (UserGetLabelDsc("Archive", Lbl)) Then
                Return Lbl
            Else
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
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
            ' Falls back to CategoryDsc when GetDisplayName returns an empty string.
            Dim GenDsp As String = GetDisplayName()
            If GenDsp = "" Then
                GenDsp = CategoryDsc
            End If
            Return GenDsp
        End Get
    End Property


    ''' <summary>
    ''' Fetches only when no model is set, using the given ID, because the item's own ID is just a
    ''' placeholder until a model exists. On failure the model stays unset and the converted reply
    ''' is returned; otherwise a new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        If (Me.LKReportTechniqueCategoryModel Is Nothing) Then
            Dim slkr = Await (New ReportTechniqueCategoryProxy()).ReportTechniqueCategoryLookupItemAsync(ID)
            If (slkr.Success = False) Then
                Return slkr.ToServerReplyContext()
            End If
            Me.LKReportTechniqueCategoryModel = slkr.Model
        End If

        Return New ServerReplyContext()
    End Function


End Class
