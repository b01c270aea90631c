' Holds the list of Hire_ProgressSchoolHiresViewModel items, fills it from server data and
' supplies column labels for it. GetItemsAsync fetches a reply through HireProxy, and
' LoadListAsync rebuilds VmList from that reply. Each item registers itself in VmList through its
' own constructor rather than being added here. After a load, the current record is moved to the
' first entry.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Public Class Hire_ProgressSchoolHiresViewModelCollection
    Inherits ListBaseViewModelCollection(Of Hire_ProgressSchoolHiresViewModel)

    Sub New()

        MyBase.New()
        ' The parameterless form builds a standalone collection; no root or parent view model is
        ' set here.
        Me.IsDependancyViewModel = False
        InitialiseViewModel()
    End Sub

    Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)

        MyBase.New()
        ' The nested form takes its root and parent view models from the caller and marks itself
        ' as not complex.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Building the item with Attach True already places it in VmList; the object initializer sets
    ''' the model afterwards, so the item is listed for a moment before it has a model.
    ''' </summary>
    Public Function Add(Hire_ProgressSchoolHiresModel As Hire_ProgressSchoolHiresModel) As Hire_ProgressSchoolHiresViewModel
        'Returns the child after being added to the collection
        Dim AddedViewModel As New Hire_ProgressSchoolHiresViewModel(Me, True) With {.ItemModel = Hire_ProgressSchoolHiresModel}
        Return AddedViewModel
    End Function

    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim ColLabel As String = ""
            ' Column labels use the same lookup as the item labels: user text first, then the
            ' language table with an English default.
            If Not UserGetLabelDsc("AcademicYear", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return ColLabel
        End Get
    End Property

    'AcademicYearTerm_ColLabel
    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("AcademicYearTerm", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return ColLabel
        End Get
    End Property

    'HireID_ColLabel
    Public ReadOnly Property HireID_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("HireID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return ColLabel
        End Get
    End Property

    'StartAcademicYear_ColLabel
    Public ReadOnly Property StartAcademicYear_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("StartAcademicYear", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("StartAcademicYear", "Start Academic Year")
            End If
            Return ColLabel
        End Get
    End Property


    Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of Hire_ProgressSchoolHiresModel))
        ' UseMaster is passed through to the proxy; the reply is returned even when it was
        ' unsuccessful, so callers can check Success themselves.
        Dim response = Await New HireProxy(UseMaster, False).ProgressSchoolHiresAsync()

        Await LoadListAsync(response)
        Return response
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Hire_ProgressSchoolHiresModel)) As Task
        'Called when data is loaded from the server
        If ServerReply.Success Then
            ' Only a successful reply clears and rebuilds the list; on failure the existing items
            ' are kept.
            Me.VmList.Clear()
            For Each Item In ServerReply.ModelList
                ' Each new item adds itself to VmList in its constructor; InitialiseDataloadAsync
                ' is awaited one item at a time, so items are set up in ModelList order.
                Await New Hire_ProgressSchoolHiresViewModel(Me, True) With {.ItemModel = Item}.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged(NameOf(VmList))
        End If
        ' Runs on failure too, selecting the first record of whatever list is current.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)
    End Function

End Class
