' Holds the lookup list for audition subjects and the view model for each entry in it.
' LoadLookupItemsAsync fetches models through AuditionSubjectProxy and wraps each one in an
' LKAuditionSubjectViewModel that points back to the collection. It replaces VMLK and then raises
' a change for VMFilteredLK, so bindings read the list again through the filter. Selection goes
' through VMFilteredLK, so it follows whatever filter is in effect. Each entry exposes its model's
' Guids plus per-field labels and visibility flags, which come from user settings and fall back to
' language strings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAuditionSubjectViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKAuditionSubjectViewModel)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The filtered view of VMLK. A 36-character filter whose ninth character is a hyphen (the
    ''' layout of a formatted Guid string) is matched case-insensitively against the start of each
    ''' display name. Any other filter goes to GetFilteredLKList, and the whole list is returned
    ''' when that yields Nothing. Any exception gives Nothing, so callers must handle a null
    ''' sequence.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAuditionSubjectViewModel)
        Get
            Try
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                    Return VMLK.Where(function(Item) item.GetDisplayName.StartsWith(LKFilter,StringComparison.OrdinalIgnoreCase))
                End If

                If VMLK Is Nothing Then
                    Return Nothing
                End If

                Dim Result As IEnumerable(Of LKAuditionSubjectViewModel) = GetFilteredLKList()
                If Result IsNot Nothing Then
                    Return Result
                End If
                Return VMLK
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property
    ''' <summary>
    ''' Setting this moves the CollectionChanged subscription from the old collection to the new
    ''' one, so a discarded list no longer reports to this object.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKAuditionSubjectViewModel)
        Get
            Return m_vmLK
        End Get
        Set
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Looks up the entry with the given ID in the unfiltered list. If none matches, nothing
    ''' happens.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim Item As LKAuditionSubjectViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        If Item IsNot Nothing Then
            Item.LookupChanged("")
        End If
    End Sub

    ''' <summary>
    ''' Always ends with a fresh VMLK. On a failed reply the new list stays empty, and the reply is
    ''' still returned so the caller can inspect it.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Result As ServerLKModelListReplyContext(Of LKAuditionSubjectModel)
        Dim AuditionSubjectData As New AuditionSubjectProxy()
        Result = Await AuditionSubjectData.AuditionSubjectLookupAsync(Predicate)
        If Not Result.Success Then
            VMLK = New ObservableCollection(Of LKAuditionSubjectViewModel)()
        Else
            VMLK = New ObservableCollection(Of LKAuditionSubjectViewModel)()
            ' Each model is wrapped with ParentCollection = Me so the entry can reach back to this
            ' collection.
            For Each Model As LKAuditionSubjectModel In Result.ModelList

                VMLK.Add(New LKAuditionSubjectViewModel() With {.LKAuditionSubjectModel = Model, .ParentCollection = Me})
            Next
        End If
        ' Auto-selection runs only when the reply produced at least one entry. Index -1 means the
        ' first suitable entry, not a position.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        ' Raised after VMLK is replaced and after any auto-selection, so bound views read the
        ' filtered list again.
        RaisePropertyChanged("VMFilteredLK")
        Return Result
    End Function
    ''' <summary>
    ''' With -1, selects the first filtered entry that has ShowItem set and is not archived, or
    ''' Nothing if there is none. Any other index picks that position in the filtered sequence, not
    ''' in VMLK, so indexes shift when the filter changes.
    ''' </summary>
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem AndAlso x.Archive = False).FirstOrDefault())
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
Public Class LKAuditionSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionSubjectViewModel
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The model is stored in the base class's LKBaseModel, so the base class and this typed
    ''' property share one value.
    ''' </summary>
    Public Property LKAuditionSubjectModel As LKAuditionSubjectModel Implements ILKAuditionSubjectViewModel.LKAuditionSubjectModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set
            MyBase.LKBaseModel = Value
            RaisePropertyChanged("LKAuditionSubjectModel")
        End Set
    End Property
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAuditionSubjectModel.ID
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills Result when the user has a label for this field. When it reports none,
    ''' the language string for the key is used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property AuditionSubject_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AuditionSubject", Result) Then
                Return XperiosLanguage.GetLanguageString("AuditionSubject", "Audition Subject")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hide maps to False, and both Show and Notspecified map to True. Any other enum value hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property AuditionSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionSubject")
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

    Public ReadOnly Property Audition As Guid Implements ILKAuditionSubjectViewModel.Audition
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAuditionSubjectModel.Audition
        End Get
    End Property

    ''' <summary>
    ''' Uses the same user-label-then-language-string lookup as the other label properties, keyed
    ''' "Audition".
    ''' </summary>
    Public ReadOnly Property Audition_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Audition", Result) Then
                Return XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same mapping as the other visibility properties: only Show and Notspecified make
    ''' the field visible.
    ''' </summary>
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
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

    Public ReadOnly Property Subject As Guid Implements ILKAuditionSubjectViewModel.Subject
        Get
            If Bootstrapper.IsDesignMode OrElse LKAuditionSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAuditionSubjectModel.Subject
        End Get
    End Property

    ''' <summary>
    ''' Uses the same user-label-then-language-string lookup, keyed "Subject".
    ''' </summary>
    Public ReadOnly Property Subject_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("Subject", Result) Then
                Return XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Hide and any unlisted value hide the field; Show and Notspecified show it.
    ''' </summary>
    Public ReadOnly Property Subject_Visible As Boolean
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
    ''' <summary>
    ''' Uses the same GetDisplayName text that VMFilteredLK matches the Guid-shaped filter against.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Fetches the single item only when no model is held yet. If a model is already loaded, ID is
    ''' ignored and success is returned without checking that the IDs match.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        ' Make sure the item is loaded
        If LKAuditionSubjectModel Is Nothing Then
            Dim AuditionSubjectData As New AuditionSubjectProxy()
            Dim Result As ServerLKModelReplyContext(Of LKAuditionSubjectModel) = Await AuditionSubjectData.AuditionSubjectLookupItemAsync(ID)
            ' A failed fetch leaves the model unset and passes the server's reply back, so a later
            ' call will try again.
            If Not Result.Success Then
                Return Result.ToServerReplyContext()
            End If
            LKAuditionSubjectModel = Result.Model
        End If

        Return New ServerReplyContext() ' Success
    End Function
End Class
