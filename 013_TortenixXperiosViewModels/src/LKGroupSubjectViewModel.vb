' Holds the group-subject lookup view models: a collection that loads models through
' GroupSubjectProxy and wraps each one in an item view model, and the item view model that exposes
' the wrapped model's fields with per-field labels and visibility. A load replaces VMLK, and the
' VMLK setter moves the CollectionChanged handler to the new list. The load can then auto-select
' an item and finally raises a change for VMFilteredLK so bindings query it again. Each item keeps
' a reference back to the collection that created it.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' View model for a COLLECTION of LKGroupSubject models.
''' </summary>
Public Class LKGroupSubjectViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A 36-character filter with a dash at index 8 counts as a GUID and matches item IDs exactly.
    ''' Any other filter, such as "math", goes to GetFilteredLKList. When that returns Nothing, the
    ''' whole VMLK list is returned, and any exception gives Nothing.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKGroupSubjectViewModel)
        Get
            'If the "filter" is a guid, ignore the filter
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                'This is a guid check and nothing else
                VMFilteredLK = VMLK.Where(Function(x) x.ID.ToString() = LKFilter)
                ' Exit Property returns the value just assigned to the property name.
                Exit Property
            End If
            'The filter is another string. Do a normal filter
            Try
                If VMLK Is Nothing Then Return Nothing
                Dim flist As IEnumerable(Of LKGroupSubjectViewModel) = GetFilteredLKList()
                If flist IsNot Nothing Then Return flist
                'The returned list is null, return the list
                Return VMLK
            Catch ex As Exception
                Return Nothing

            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKGroupSubjectViewModel)

    Public Property VMLK As ObservableCollection(Of LKGroupSubjectViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupSubjectViewModel))
            ' Detaching from the old list before attaching to the new one means a replaced
            ' collection stops raising into this object and the handler is never attached twice.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' VMFilteredLK is not raised here; LoadLookupItemsAsync raises it itself after the
            ' load.
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The null-conditional call makes an unknown ID a no-op; only the first item with a
        ' matching ID is told through LookupChanged.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    ''' <summary>
    ''' Loads all LKGroupSubjects from the server.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim loadResponse As ServerLKModelListReplyContext(Of LKGroupSubjectModel) = Await (New GroupSubjectProxy()).GroupSubjectLookupAsync(Predicate)
        ' Both branches build a fresh collection, so a failed load leaves an empty list instead of
        ' the previous items. The reply is still returned so the caller can read Success.
        If Not loadResponse.Success Then
            VMLK = New ObservableCollection(Of LKGroupSubjectViewModel)
        Else
            VMLK = New ObservableCollection(Of LKGroupSubjectViewModel)
            For Each model In loadResponse.ModelList
                ' Setting ParentCollection lets each item reach back to this collection.
                VMLK.Add(New LKGroupSubjectViewModel() With {
                    .LKGroupSubjectModel = model,
                    .ParentCollection = Me
                })
            Next
        End If
        ' -1 asks SetSelectedAsync to choose the first suitable item instead of a fixed position.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        ' VMFilteredLK is computed on each read, so its change has to be raised by hand once VMLK
        ' has been refilled.
        RaisePropertyChanged("VMFilteredLK")
        Return loadResponse
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Picks the first filtered item that is shown and not archived; if there is none,
            ' Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault())
        Else
            ' The index counts positions in the filtered sequence, so 2 selects the third item
            ' that passes the filter, not the third item of VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class

''' <summary>
''' View model for a single instance of a single LKGroupSubject. Use a LKGroupSubjectViewModelCollection to contain this model.
''' </summary>
Public Class LKGroupSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupSubjectViewModel


    Public Sub New()

    End Sub

    ''' <summary>
    ''' The model is kept in the inherited LKBaseModel. Setting it raises a change only for this
    ''' property, not for ID, GroupID or Subject, which read from it.
    ''' </summary>
    Public Overloads Property LKGroupSubjectModel As LKGroupSubjectModel Implements ILKGroupSubjectViewModel.LKGroupSubjectModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKGroupSubjectModel)
            LKBaseModel = value
            RaisePropertyChanged("LKGroupSubjectModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' In design mode, or when no model is assigned, a default Guid is returned instead of
            ' reading the model.
            If Bootstrapper.IsDesignMode OrElse LKGroupSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKGroupSubjectModel.ID
        End Get
    End Property

    Public ReadOnly Property GroupSubject_Label() As String
        Get
            Dim sLang As String = ""
            ' UserGetLabelDsc fills sLang by reference when it succeeds. Otherwise the language
            ' lookup supplies the text, with "Group Subject" as its fallback.
            If Not UserGetLabelDsc("GroupSubject", sLang) Then
                sLang = XperiosLanguage.GetLanguageString("GroupSubject", "Group Subject")
            End If
            Return sLang
        End Get
    End Property

    Public ReadOnly Property GroupSubject_Visible() As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True. Any other enum value
            ' hides the field.
            Select Case UserCodeCheckVisibility("GroupSubject")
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

    Public ReadOnly Property GroupID() As System.Guid Implements ILKGroupSubjectViewModel.GroupID
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKGroupSubjectModel.GroupID
        End Get
    End Property

    Public ReadOnly Property GroupID_Label() As String
        Get
            Dim sLang As String = ""
            If Not UserGetLabelDsc("GroupID", sLang) Then
                sLang = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return sLang
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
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

    Public ReadOnly Property Subject() As System.Guid Implements ILKGroupSubjectViewModel.Subject
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKGroupSubjectModel.Subject
        End Get
    End Property

    Public ReadOnly Property Subject_Label() As String
        Get
            Dim sLang As String = ""
            If Not UserGetLabelDsc("Subject", sLang) Then
                sLang = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return sLang
        End Get
    End Property

    Public ReadOnly Property Subject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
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
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Lookup the supplied GroupSubject using the proxy. This will set the LKGroupSubjectModel property to the returned item.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The server is asked only when no model is assigned yet. If a model is already present,
        ' the ID argument is ignored, even when it differs from that model's ID.
        If LKGroupSubjectModel Is Nothing Then
            Dim replyContext As ServerLKModelReplyContext(Of LKGroupSubjectModel) = Await (New GroupSubjectProxy()).GroupSubjectLookupItemAsync(ID)
            ' On failure the model stays unset and the server's reply is handed back converted.
            If Not replyContext.Success Then Return replyContext.ToServerReplyContext()
            LKGroupSubjectModel = replyContext.Model
        End If
        ' The same new default reply is returned whether the model was already present or has just
        ' been loaded.
        Return New ServerReplyContext()
    End Function

End Class
