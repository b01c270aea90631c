' Builds the lookup list for group-subject records. The collection fetches lookup models through
' GroupSubjectProxy and wraps each one in an LKGroupSubjectViewModel that points back to the
' collection. It then exposes a filtered view of those items and picks a current one. Each item
' reads its ID, group and subject from the wrapped model and offers per-field labels and
' visibility flags, driven by user settings with language-string fallbacks. vmFilteredLK gives
' Nothing until LoadLookupItemsAsync, or a direct assignment, has set vmLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy

''' <summary>
''' Lookup collection for group subjects; it holds the wrapped items in vmLK and picks
''' CurrentLKModel from the filtered view.
''' </summary>
Public Class LKGroupSubjectViewModelCollection
    Inherits LKBaseViewModelCollection
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Uses the base class's GetFilteredLKList when it gives a sequence, and otherwise the whole
    ''' unfiltered vmLK. Any exception while filtering is swallowed and turned into Nothing, so
    ''' bindings see an empty source rather than an error.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKGroupSubjectViewModel)
        Get
            If Me.vmLK Is Nothing Then
                Return Nothing
            End If
            Try
                Dim vmList As IEnumerable(Of LKGroupSubjectViewModel) = Me.GetFilteredLKList
                If vmList IsNot Nothing Then
                    Return vmList
                Else
                    Return Me.vmLK
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKGroupSubjectViewModel)
    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one.
    ''' This keeps the replaced collection from still calling back into this object, then raises the
    ''' change for bindings.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKGroupSubjectViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupSubjectViewModel))
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Index -1 selects the first filtered item whose ShowItem is true and Archive is false, or
    ''' Nothing if none qualifies. Any other value takes the item at that position in the filtered
    ''' sequence. For example, SetSelected(2) picks the third filtered item.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If
    End Sub
    ''' <summary>
    ''' Finds the item with a matching ID and has it re-notify through LookupChanged. An unknown ID
    ''' or an unloaded list does nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        If Me.vmLK Is Nothing Then
            Return
        End If
        Dim vmLK As LKGroupSubjectViewModel = (From LK As LKGroupSubjectViewModel In Me.vmLK Where LK.ID = ID).FirstOrDefault
        If vmLK IsNot Nothing Then
            vmLK.LookupChanged("")
        End If
    End Sub

    ''' <summary>
    ''' Always replaces vmLK with a fresh collection, so after a failed call the list is empty
    ''' rather than Nothing. The proxy's reply is returned unchanged, so the caller can check
    ''' Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DP As GroupSubjectProxy = New GroupSubjectProxy
        Dim LKlist As ServerLKModelListReplyContext(Of LKGroupSubjectModel) = Await DP.GroupSubjectLookupAsync(Predicate, UseMaster)
        If LKlist.Success = False Then
            Me.vmLK = New ObservableCollection(Of LKGroupSubjectViewModel)
        Else
            Me.vmLK = New ObservableCollection(Of LKGroupSubjectViewModel)
            For Each item As LKGroupSubjectModel In LKlist.ModelList
                ' ParentCollection gives each item a back-reference to this collection.
                Me.vmLK.Add(New LKGroupSubjectViewModel With {.LKGroupSubjectModel = item, .ParentCollection = Me})
            Next
        End If
        ' vmLK was assigned before it was filled, so the filtered view is announced again once all
        ' items are in place.
        Me.RaisePropertyChanged("vmFilteredLK")
        ' Auto-selection runs only when there are items; on an empty list CurrentLKModel keeps its
        ' previous value.
        If Me.vmLK.Count > 0 Then
            Me.SetSelected(-1)
        End If
        Return LKlist
    End Function
End Class

''' <summary>
''' View model for one group-subject lookup entry; every value comes from LKGroupSubjectModel, which
''' GetItem or the parent collection sets.
''' </summary>
Public Class LKGroupSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupSubjectViewModel
    Public Sub New()
    End Sub

    Public Property LKGroupSubjectModel As LKGroupSubjectModel Implements ILKGroupSubjectViewModel.LKGroupSubjectModel

#Region "Filter Properties"
#Region "Properties"

    ''' <summary>
    ''' In design mode, or before a model is set, returns a fixed constant GUID instead of reading
    ''' the model. GroupID and Subject follow the same rule.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKGroupSubjectModel.ID
            End If
        End Get
    End Property


    ''' <summary>
    ''' A user-defined label from UserGetLabelDsc wins. When it reports False, the language string
    ''' for the key is used, falling back to the given English text.
    ''' </summary>
    Public ReadOnly Property GroupSubject_Label As String
        Get
            Dim labelString As String = ""
            If Me.UserGetLabelDsc("GroupSubject", labelString) = False Then
                labelString = Language.GetLanguageString("GroupSubject", "Group Subject")
            End If
            Return labelString
        End Get
    End Property
    ''' <summary>
    ''' Hide maps to False, and both Show and Visible map to True. Any other result from
    ''' UserCodeCheckVisibility also gives False.
    ''' </summary>
    Public ReadOnly Property GroupSubject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property GroupID As Guid Implements ILKGroupSubjectViewModel.GroupID
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKGroupSubjectModel.GroupID
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim labelString As String = ""
            If Me.UserGetLabelDsc("GroupID", labelString) = False Then
                labelString = Language.GetLanguageString("GroupID", "Group ID")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Subject As Guid Implements ILKGroupSubjectViewModel.Subject
        Get
            If Bootstrapper.isDesignMode OrElse Me.LKGroupSubjectModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKGroupSubjectModel.Subject
            End If
        End Get
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            Dim labelString As String = ""
            If Me.UserGetLabelDsc("Subject", labelString) = False Then
                labelString = Language.GetLanguageString("Subject", "Subject")
            End If
            Return labelString
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Uses the stored abbreviation when one exists. Otherwise CoreFunctions.GetAbbreviation
    ''' derives one from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim Abbrv As String = Me.GetAbbrv
            If Abbrv = "" Then
                Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return Abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Name As String = Me.GetDisplayName
            Return Name
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Reloads this entry's model by ID. On failure it returns the converted error reply and leaves
    ''' the current model in place. On success it swaps in the new model and returns a freshly
    ''' constructed ServerReplyContext.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim DP As GroupSubjectProxy = New GroupSubjectProxy
        Dim CL As ServerLKModelReplyContext(Of LKGroupSubjectModel)

        CL = Await DP.GroupSubjectLookupItemAsync(ID, False)
        If CL.Success = False Then
            Return CL.ToServerReplyContext
        End If
        Me.LKGroupSubjectModel = CL.Model

        Return New ServerReplyContext
    End Function
End Class
