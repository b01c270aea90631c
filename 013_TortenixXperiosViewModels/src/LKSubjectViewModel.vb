' Presents subject lookup entries for binding: a collection view model loads subject models
' through SubjectProxy, wraps each in an item view model, and exposes a filtered, size-capped view
' of them. Loading replaces VMLK, which moves the CollectionChanged subscription to the new
' collection, then optionally reselects the current entry and tells bindings that VMFilteredLK
' changed. Each item reads its values from the wrapped model and gets labels and visibility from
' user settings, falling back to language strings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKSubjectViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Constructors"

#End Region

#Region "LKSubject Collection"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSubjectViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is taken as Guid text and matched
            ' exactly against ID.ToString, skipping the archive filter and the LookupTakeNo cap.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            End If
            Try
                If VMLK Is Nothing Then Return Nothing
                ' When the base class supplies no list, the code falls back to a case-insensitive
                ' prefix match on SubjectDsc.
                Dim filtercollection As IEnumerable(Of LKSubjectViewModel) = GetFilteredLKList()
                If filtercollection Is Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        ' Take caps the result: with LookupTakeNo = 20, only the first 20 matches
                        ' in VMLK order come back.
                        Return VMLK.Where(Function(x) x.SubjectDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.SubjectDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso
                        x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
                If XperiosViewModel.IncludeArchive Then
                    Return filtercollection.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return filtercollection.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception while filtering yields Nothing rather than propagating to the
                ' binding.
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKSubjectViewModel)
    Public Property VMLK As ObservableCollection(Of LKSubjectViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSubjectViewModel))
            ' Detaching from the outgoing collection keeps it from calling ListChanged after it
            ' has been replaced.
            If (m_vmLK IsNot Nothing) Then ' cleanup old event
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If (m_vmLK IsNot Nothing) Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Bindings to VMLK are notified here; VMFilteredLK is raised separately by the loader
            ' once the list is filled.
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
#End Region

#Region "LKSubject Interface"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim m = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        m.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim _LKResult = Await New SubjectProxy().SubjectLookupAsync(Predicate)
        ' Both branches start a fresh collection, so a failed lookup leaves an empty list, and the
        ' caller sees the failure only through the returned reply.
        If Not _LKResult.Success Then
            VMLK = New ObservableCollection(Of LKSubjectViewModel)
        Else
            VMLK = New ObservableCollection(Of LKSubjectViewModel)
            For Each _LK As LKSubjectModel In _LKResult.ModelList
                ' ParentCollection links each item back to this collection.
                VMLK.Add(New LKSubjectViewModel With {.LKSubjectModel = _LK, .ParentCollection = Me})
            Next
        End If
        ' Index -1 makes SetSelectedAsync look up the previously current model in the new list
        ' instead of picking a position.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")
        Return _LKResult
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' If CurrentLKModel is Nothing, the comparison gives Nothing and If turns it into
            ' False, so no item matches and Nothing is passed on.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' Index counts within the filtered, capped sequence, not within VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region
End Class

''' <summary>
''' Wraps one LKSubjectModel, held in the base class's LKBaseModel, and derives display, label and
''' visibility values from it.
''' </summary>
Public Class LKSubjectViewModel
    Inherits LKBaseViewModel
    Implements ILKSubjectViewModel

#Region "Constructors"


#End Region

#Region "LKSubject Interface"
    Public Property LKSubjectModel As LKSubjectModel Implements ILKSubjectViewModel.LKSubjectModel
        Get
            Return LKBaseModel
        End Get
        Set(value As LKSubjectModel)
            LKBaseModel = value
            ' Only LKSubjectModel is announced; dependent properties such as SubjectDsc raise no
            ' change here.
            RaisePropertyChanged("LKSubjectModel")
        End Set
    End Property
    ''' <summary>
    ''' The subject's key, as a dropped list entry names it.
    ''' </summary>
    Public ReadOnly Property VmID As Guid
        Get
            Return ID
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or without a model, a constant Guid is returned instead of touching
            ' the model.
            If Bootstrapper.IsDesignMode OrElse LKSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSubjectModel.ID
        End Get
    End Property
    Public ReadOnly Property Subject_Label As String
        Get
            Dim _t As String = ""
            ' A user-defined label, written into _t by reference, wins; otherwise the language
            ' string with the default "Subject" is used.
            If Not UserGetLabelDsc("Subject", _t) Then _t = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return _t
        End Get
    End Property
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            ' Hide maps to False, Show and Notspecified to True, and any other value to False.
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SubjectDsc As String Implements ILKSubjectViewModel.SubjectDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKSubjectModel Is Nothing Then Return "(SubjectDsc Value)"
            Return LKSubjectModel.SubjectDsc
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("SubjectDsc", _t) Then _t = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            Return _t
        End Get
    End Property
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Unlike Subject, an unspecified setting hides the field when the description is
                ' empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If SubjectDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceGroup As Guid? Implements ILKSubjectViewModel.ResourceGroup
        Get
            If Bootstrapper.IsDesignMode OrElse LKSubjectModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The model's value is returned only when it has one; otherwise the result is Nothing.
            If LKSubjectModel IsNot Nothing AndAlso LKSubjectModel.ResourceGroup.HasValue Then Return LKSubjectModel.ResourceGroup
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("ResourceGroup", _t) Then _t = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return _t
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the field only when ResourceGroup has a value; in design mode
                ' it always has one.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Not ResourceGroup.HasValue Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model, an item counts as not archived and so passes the non-archive filter
            ' in VMFilteredLK.
            If Bootstrapper.IsDesignMode OrElse LKSubjectModel Is Nothing Then Return False
            Return LKSubjectModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim _t As String = ""
            If Not UserGetLabelDsc("Archive", _t) Then _t = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return _t
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim _x = GetDisplayName()
            ' An empty result from GetDisplayName falls back to the subject description.
            If _x = "" Then _x = SubjectDsc
            Return _x
        End Get
    End Property
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        '--Do we have a valid model? If yes, skip
        If LKSubjectModel Is Nothing Then
            ' The item is fetched only when no model is present, so repeated calls make no further
            ' requests.
            Dim x = Await New SubjectProxy().SubjectLookupItemAsync(ID)
            ' On failure the model stays unset and the proxy's reply is returned in converted
            ' form.
            If Not x.Success Then Return x.ToServerReplyContext
            LKSubjectModel = x.Model
        End If
        ' A new reply is returned both when the model was already present and after a successful
        ' load.
        Return New ServerReplyContext
    End Function
#End Region

End Class
