' Holds a lookup list of local authorities and the view model for each entry. LoadLookupItemsAsync
' fetches models through LocalAuthorityProxy and rebuilds VMLK, giving each item a link back to
' the collection. The computed VMFilteredLK view narrows that list by LKFilter and by the archive
' flag, then caps it at XperiosViewModel.LookupTakeNo. SetSelectedAsync picks from the filtered
' view, not the full list. Each item view model reads its values from the wrapped model and
' resolves a label and a visibility flag for each field.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKLocalAuthorityViewModelCollection
    Inherits LKBaseViewModelCollection


    Public Sub New()
    End Sub


#Region "Properties"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLocalAuthorityViewModel)
        Get
            ' Filter text shaped like a GUID string (36 characters, hyphen at index 8) takes a
            ' short path: a case-insensitive prefix match on the description, with no archive
            ' filter and no LookupTakeNo cap.
            If (LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-") Then
                Return VMLK.Where(Function(x) x.LocalAuthorityDsc.ToLower.StartsWith(LKFilter.ToLower))
            Else
                Try
                    If (VMLK Is Nothing) Then Return Nothing


                    ' A non-null result from GetFilteredLKList replaces the prefix match, but the
                    ' archive filter and the cap still apply. With IncludeArchive off and
                    ' LookupTakeNo 50, at most 50 non-archived items come back.
                    Dim flist = CType(GetFilteredLKList(), IEnumerable(Of LKLocalAuthorityViewModel))
                    If flist IsNot Nothing Then
                        If (XperiosViewModel.IncludeArchive) Then
                            Return flist.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return flist.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    Else
                        ' Fallback when there is no filtered list: a case-insensitive prefix match
                        ' on LocalAuthorityDsc. For example, "nor" matches "North Side", and an
                        ' empty filter matches every item.
                        If (XperiosViewModel.IncludeArchive) Then
                            Return VMLK.Where(Function(x) x.LocalAuthorityDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Archive = False AndAlso x.LocalAuthorityDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If

                    End If

                Catch ex As Exception
                    ' Any exception while filtering yields Nothing rather than an empty sequence,
                    ' so bindings and SetSelectedAsync receive Nothing.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced list keeps no handler into this object.
    ''' </summary>
    Public Property VMLK As ObservableCollection(Of LKLocalAuthorityViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKLocalAuthorityViewModel))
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
    Dim m_vmLK As ObservableCollection(Of LKLocalAuthorityViewModel)


    'These are standard functions for changes to the lists.
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub


#End Region 'Properties

#Region "Load Data"

    ''' <summary>
    ''' Refreshes the first item whose ID matches. The null-conditional call does nothing when no
    ''' item has that ID.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        ' The reply is returned unchanged, so callers check Success and any error details on it.
        Dim dr = Await (New LocalAuthorityProxy).LocalAuthorityLookupAsync(Predicate)
        ' A failed lookup still replaces VMLK with an empty collection, so items from an earlier
        ' load do not remain.
        If Not dr.Success Then
            VMLK = New ObservableCollection(Of LKLocalAuthorityViewModel)()
        Else
            VMLK = New ObservableCollection(Of LKLocalAuthorityViewModel)()
            For Each item In dr.ModelList
                ' ParentCollection lets each item reach this collection. Each Add raises
                ' CollectionChanged on the newly assigned collection.
                VMLK.Add(New LKLocalAuthorityViewModel With {.LKLocalAuthorityModel = item, .ParentCollection = Me})
            Next

        End If

        ' Index -1 asks SetSelectedAsync to reselect the current model's entry within the reloaded
        ' list.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        ' VMFilteredLK is computed on each read, so bindings must be told to read it again after
        ' VMLK changes.
        RaisePropertyChanged("VMFilteredLK")
        Return dr

    End Function   'LoadLookupItemsAsync


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' When CurrentLKModel is Nothing, the comparison yields Nothing and If turns it into
            ' False. No item then matches, and Nothing is passed on as the current view model.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault())
        Else
            ' ElementAtOrDefault gives Nothing for an index outside the filtered view, so an
            ' out-of-range index clears the selection.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function

#End Region

End Class


''' <summary>
''' View model for one local authority. Every value is read live from the wrapped model, so
''' replacing the model changes what each property returns.
''' </summary>
Public Class LKLocalAuthorityViewModel
    Inherits LKBaseViewModel
    Implements ILKLocalAuthorityViewModel

#Region " Model propertier"
    ''' <summary>
    ''' Stored in LKBaseModel, so base-class members work on the same model instance.
    ''' </summary>
    Public Property LKLocalAuthorityModel As LKLocalAuthorityModel Implements ILKLocalAuthorityViewModel.LKLocalAuthorityModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKLocalAuthorityModel)
            LKBaseModel = value
            RaisePropertyChanged("LKLocalAuthorityModel")
        End Set
    End Property   'LKLocalAuthorityModel


    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' In design mode, or before a model is set, a fixed GUID is returned without touching
            ' the model.
            If Bootstrapper.IsDesignMode OrElse Me.LKLocalAuthorityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKLocalAuthorityModel.ID
        End Get
    End Property

    Public ReadOnly Property LocalAuthority_Label As String
        Get
            Dim lbldsc As String = ""
            ' UserGetLabelDsc fills lbldsc through its ByRef argument when a user-defined label
            ' exists. Otherwise the language string is used, with the English default as fallback.
            If Not UserGetLabelDsc("LocalAuthority", lbldsc) Then
                lbldsc = XperiosLanguage.GetLanguageString("LocalAuthority", "Local Authority")
            End If
            Return lbldsc
        End Get

    End Property

    Public ReadOnly Property LocalAuthority_Visible As Boolean
        Get
            Dim x = UserCodeCheckVisibility("LocalAuthority")
            ' Hide gives False, and Show or Notspecified give True. Any other enum value is
            ' treated as hidden.
            Select Case x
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

    Public ReadOnly Property LocalAuthorityDsc As String Implements ILKLocalAuthorityViewModel.LocalAuthorityDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLocalAuthorityModel Is Nothing Then Return "(LocalAuthorityDsc Value)"
            Return Me.LKLocalAuthorityModel.LocalAuthorityDsc
        End Get
    End Property   'LocalAuthorityDsc

    Public ReadOnly Property LocalAuthorityDsc_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("LocalAuthorityDsc", lbldsc) Then
                lbldsc = XperiosLanguage.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            End If
            Return lbldsc
        End Get

    End Property

    Public ReadOnly Property LocalAuthorityDsc_Visible As Boolean
        Get
            Dim x = UserCodeCheckVisibility("LocalAuthorityDsc")
            Select Case x
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike LocalAuthority_Visible, Notspecified hides the field when its value
                    ' is empty. In design mode the placeholder text keeps it visible.
                    If LocalAuthorityDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LocalAuthorityNo As String Implements ILKLocalAuthorityViewModel.LocalAuthorityNo
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLocalAuthorityModel Is Nothing Then Return "(LocalAuthorityNo Value)"
            Return Me.LKLocalAuthorityModel.LocalAuthorityNo
        End Get
    End Property   'LocalAuthorityNo

    Public ReadOnly Property LocalAuthorityNo_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("LocalAuthorityNo", lbldsc) Then
                lbldsc = XperiosLanguage.GetLanguageString("LocalAuthorityNo", "Local Authority No")
            End If
            Return lbldsc
        End Get

    End Property

    Public ReadOnly Property LocalAuthorityNo_Visible As Boolean
        Get
            Dim x = UserCodeCheckVisibility("LocalAuthorityNo")
            Select Case x
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as the description: when visibility is Notspecified, an empty
                    ' number hides the field.
                    If LocalAuthorityNo = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Reports False when there is no model, so such items pass the non-archived filter in
            ' the collection.
            If Bootstrapper.IsDesignMode OrElse Me.LKLocalAuthorityModel Is Nothing Then Return False
            Return Me.LKLocalAuthorityModel.Archive
        End Get
    End Property   'Archive

    Public ReadOnly Property Archive_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("Archive", lbldsc) Then
                lbldsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lbldsc
        End Get

    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim x = UserCodeCheckVisibility("Archive")
            Select Case x
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the field regardless of its value, as for LocalAuthority.
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim dspname = GetDisplayName()
            ' An empty configured display name falls back to the description, so lists always have
            ' text from the model to show.
            If dspname = "" Then dspname = LocalAuthorityDsc
            Return dspname
        End Get
    End Property

#End Region

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' Fetches only when no model is held yet. An already loaded model is kept whatever ID is
        ' passed.
        If Me.LKLocalAuthorityModel Is Nothing Then
            Dim retobj = Await (New LocalAuthorityProxy).LocalAuthorityLookupItemAsync(ID)
            If Not retobj.Success Then
                ' On failure the proxy reply is converted and returned, and the model stays
                ' Nothing.
                Return retobj.ToServerReplyContext
            End If
            Me.LKLocalAuthorityModel = retobj.Model
        End If
        ' After a successful fetch, or when the model was already present, a new default
        ' ServerReplyContext is returned.
        Return New ServerReplyContext


    End Function

End Class
