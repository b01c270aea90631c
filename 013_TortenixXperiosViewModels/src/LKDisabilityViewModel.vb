' Wraps disability lookup records from DisabilityProxy in bindable view models and offers a
' filtered, size-capped list for lookup controls. LoadLookupItemsAsync fetches the records,
' rebuilds VMLK with one item view model per model, may auto-select an entry, and then raises
' VMFilteredLK so bound views query it again. VMFilteredLK reads the filter either as an exact ID
' or as a search, applying the archive switch and the take limit from XperiosViewModel. Each item
' view model reads its values from its model and gets per-field labels and visibility from user
' settings, with language-string fallbacks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

#Region "LKVM Collection Classes"


Public Class LKDisabilityViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKDisabilityViewModel)


    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDisabilityViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 (for example
            ' "3f2504e0-4f89-11d3-9a0c-0305e82c3301") counts as an ID. It is matched exactly
            ' against ID.ToString, with no take limit and no archive filter, so the case must
            ' match Guid's lowercase text.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                If VMLK Is Nothing Then Return Nothing
                Return From x In VMLK Where x.ID.ToString = LKFilter
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' A non-null list from GetFilteredLKList is used as given, with only the
                    ' archive rule and the take cap applied. When it is Nothing, a
                    ' case-insensitive prefix match on DisabilityDsc is used instead, so the
                    ' filter "vis" matches "Visual impairment".
                    Dim list As IEnumerable(Of LKDisabilityViewModel) = GetFilteredLKList()
                    If list IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive Then
                            Return (From x In list).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From x In list Where Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return (From x In VMLK Where x.DisabilityDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return (From x In VMLK Where x.DisabilityDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    End If
                Catch ex As Exception
                    ' Any exception thrown while the query is being built gives Nothing instead of
                    ' a partial result.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As System.Collections.ObjectModel.ObservableCollection(Of LKDisabilityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LKDisabilityViewModel))
            ' The handler is removed from the outgoing collection before the swap, so a replaced
            ' collection no longer calls ListChanged. It is then attached to the new collection,
            ' if there is one.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Takes the first item with a matching ID and asks it to re-announce its lookup values by
        ' calling LookupChanged with an empty string.
        Dim modifiedItem = (From x In VMLK Where x.ID = ID).FirstOrDefault()
        modifiedItem.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim srv As New DisabilityProxy
        ' The predicate is passed through to the proxy unchanged. The empty default comes from the
        ' parameter declaration.
        Dim ctx As ServerLKModelListReplyContext(Of LKDisabilityModel) = Await srv.DisabilityLookupAsync(Predicate)
        If Not ctx.Success Then
            ' On failure VMLK still becomes a new empty collection, so bound controls show no
            ' entries rather than the previous load.
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKDisabilityViewModel)
        Else
            VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKDisabilityViewModel)
            For Each mdl As LKDisabilityModel In ctx.ModelList
                ' ParentCollection gives each item a reference back to this collection.
                VMLK.Add(New LKDisabilityViewModel With {
                        .LKDisabilityModel = mdl,
                        .ParentCollection = Me}
                        )
            Next
        End If
        ' With AutoSelect on and at least one item loaded, index -1 selects the first non-archived
        ' entry of the filtered list. The reply is returned whether or not the load succeeded, so
        ' the caller can check Success.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")
        Return ctx
    End Function
    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        ' Index -1 means the first non-archived entry in VMFilteredLK. If there is none,
        ' FirstOrDefault passes Nothing. Any other index counts within the filtered list, not
        ' within VMLK.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
#End Region

#Region "LKVM Classes"

Public Class LKDisabilityViewModel
    Inherits LKBaseViewModel
    Implements ILKDisabilityViewModel

#Region "Properties"

#Region "Model representation properties"

    ''' <summary>
    ''' Storage lives in the base LKBaseModel. This property is the typed view of it, and a set
    ''' raises a change notice only for LKDisabilityModel.
    ''' </summary>
    Public Property LKDisabilityModel As LKDisabilityModel Implements ILKDisabilityViewModel.LKDisabilityModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKDisabilityModel)
            LKBaseModel = value
            RaisePropertyChanged("LKDisabilityModel")
        End Set
    End Property

#Region "Public Properties"
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is assigned, a constant Guid is returned so the
            ' model is never dereferenced.
            Return If(Bootstrapper.IsDesignMode OrElse LKDisabilityModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKDisabilityModel.ID)
        End Get
    End Property

    Public ReadOnly Property Disability_Label As String
        Get
            Dim Result As String = ""
            ' A user-defined label takes precedence. Only when UserGetLabelDsc returns False is
            ' the language string for key "Disability" used, with "Disability" as its default.
            Dim retcode As Boolean = UserGetLabelDsc("Disability", Result)
            If Not retcode Then
                Result = XperiosLanguage.GetLanguageString("Disability", "Disability")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Disability_Visible As Boolean
        Get
            Dim retcode As Boolean = True
            ' Hide gives False, Show and Notspecified give True, and any other enum value gives
            ' False.
            Select Case UserCodeCheckVisibility("Disability")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retcode = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retcode = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    retcode = True
                Case Else
                    retcode = False
            End Select
            Return retcode
        End Get
    End Property

    Public ReadOnly Property DisabilityDsc As String Implements ILKDisabilityViewModel.DisabilityDsc
        Get
            Return If(Bootstrapper.IsDesignMode OrElse LKDisabilityModel Is Nothing, "(DisabilityDsc Value)", LKDisabilityModel.DisabilityDsc)
        End Get
    End Property
    Public ReadOnly Property DisabilityDsc_Label As String
        Get
            Dim Result As String = ""
            Dim retcode As Boolean = UserGetLabelDsc("DisabilityDsc", Result)
            If Not retcode Then
                Result = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property DisabilityDsc_Visible As Boolean
        Get
            Dim retcode As Boolean = True
            Select Case UserCodeCheckVisibility("DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retcode = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retcode = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the other visibility properties, Notspecified here depends on the
                    ' data. An empty description hides the field and any text shows it.
                    If DisabilityDsc = "" Then retcode = False Else retcode = True
                Case Else
                    retcode = False
            End Select
            Return retcode
        End Get
    End Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            Return If(Bootstrapper.IsDesignMode OrElse LKDisabilityModel Is Nothing, False, LKDisabilityModel.Archive)
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim Result As String = ""
            Dim retcode As Boolean = UserGetLabelDsc("Archive", Result)
            If Not retcode Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim retcode As Boolean = True
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retcode = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    retcode = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    retcode = True
                Case Else
                    retcode = False
            End Select
            Return retcode
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName is tried first. An empty result falls back to DisabilityDsc, so an item with
    ''' no configured display name shows its description.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Result As String = GetDisplayName()
            If Result = "" Then Result = DisabilityDsc
            Return Result
        End Get
    End Property
#End Region

#End Region

#Region "Collection representation properties"
#End Region
#End Region

#Region "Functions"

    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        ' The proxy is called only when no model is loaded yet, so repeated calls do not hit the
        ' server again. A failed fetch returns the converted reply and leaves the model Nothing.
        ' Success, or a model that is already loaded, returns a new ServerReplyContext.
        If LKDisabilityModel Is Nothing Then
            Dim srv As New DisabilityProxy
            Dim mctx As ServerLKModelReplyContext(Of LKDisabilityModel) = Await srv.DisabilityLookupItemAsync(ID)
            If Not mctx.Success Then Return mctx.ToServerReplyContext
            LKDisabilityModel = mctx.Model
        End If
        Return New ServerReplyContext
    End Function
#End Region

End Class

#End Region
