' Wraps activity-level lookup records in view models and serves a filtered, size-capped list of
' them for selection. The collection loads records through ActivityLevelProxy and wraps each model
' in an item view model that points back to the collection. It then announces the filtered list
' and selects the first shown, non-archived entry. The filtered list is rebuilt on every read from
' the full list, the shared archive and take settings, and the text filter. Item view models
' return placeholders in design mode or when no model is attached, and they read label text and
' visibility from per-user settings.
Option Strict On
Option Explicit On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKActivityLevelViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Item List "
    Private m_vmLK As ObservableCollection(Of LKActivityLevelViewModel)

    ''' <summary>
    ''' A non-null result from GetFilteredLKList is used as is. Otherwise items are matched when
    ''' ActivityLevelDsc starts with LKFilter, ignoring case, so filter "mod" keeps "Moderate" but
    ''' not "Very Moderate". Archived items are dropped unless IncludeArchive is set, and the result
    ''' is capped at LookupTakeNo. Any exception yields Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKActivityLevelViewModel)
        Get
            Try
                If vmLK Is Nothing Then Return Nothing
                ' The list is recomputed on each read, so the result follows whatever state the
                ' filter and settings hold at that moment.
                Dim filteredList As IEnumerable(Of LKActivityLevelViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKActivityLevelViewModel))
                If filteredList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return filteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return filteredList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Where(Function(x) x.ActivityLevelDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ActivityLevelDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced list no longer reaches ListChanged. It announces only vmLK; callers that
    ''' change the list must announce vmFilteredLK themselves.
    ''' </summary>
    Public Property vmLK() As ObservableCollection(Of LKActivityLevelViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKActivityLevelViewModel))
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property


    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Proxy
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxyLK As New ActivityLevelProxy
        Dim replyLK = Await proxyLK.ActivityLevelLookupAsync(Predicate, UseMaster)
        ' A failed reply still installs an empty collection, so vmLK is not Nothing after a load
        ' and bound views clear. The reply is returned in both cases so the caller can check
        ' Success.
        If Not replyLK.Success Then
            vmLK = New ObservableCollection(Of LKActivityLevelViewModel)
        Else
            vmLK = New ObservableCollection(Of LKActivityLevelViewModel)
            For Each itemLK As LKActivityLevelModel In replyLK.ModelList
                Dim vmItem As New LKActivityLevelViewModel
                vmItem.LKActivityLevelModel = itemLK
                ' The back reference lets each item reach the collection that holds it.
                vmItem.ParentCollection = Me
                vmLK.Add(vmItem)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only when items exist; with an empty list CurrentLKModel keeps its
        ' previous value.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return replyLK
    End Function

    ''' <summary>
    ''' Index -1 picks the first filtered item that has ShowItem set and is not archived. Any other
    ''' index is a position in the filtered list, not in vmLK. ElementAtOrDefault gives Nothing past
    ''' the end, so index 5 on three items clears the selection.
    ''' </summary>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub
    ''' <summary>
    ''' Finds the first item in the full list with the given ID and calls its LookupChanged with an
    ''' empty string.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim tempComp As LKActivityLevelViewModel
        tempComp = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        tempComp.LookupChanged("")
    End Sub
#End Region

End Class
Public Class LKActivityLevelViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityLevelViewModel

#Region " Model "
    Public Property LKActivityLevelModel As LKActivityLevelModel Implements ILKActivityLevelViewModel.LKActivityLevelModel
    ''' <summary>
    ''' Returns a fixed placeholder Guid in design mode or when no model is attached, instead of
    ''' reading the model.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKActivityLevelModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKActivityLevelModel.ID
        End Get
    End Property
#End Region

#Region " Properties "
#Region " Code "
    Public ReadOnly Property ActivityLevel_Label As String
        Get
            Dim strReturnValue As String = ""
            ' A label found by UserGetLabelDsc wins. Otherwise the language string is used, with
            ' "Activity Level" as its default.
            If Not UserGetLabelDsc("ActivityLevel", strReturnValue) Then strReturnValue = Language.GetLanguageString("ActivityLevel", "Activity Level")
            Return strReturnValue
        End Get
    End Property
    Public ReadOnly Property ActivityLevel_Visible As Boolean
        Get
            Dim intCheckVisible As Integer = UserCodeCheckVisibility("ActivityLevel")
            ' Visibility codes 1 and 2 show the field; 0 and any other value hide it.
            Select Case intCheckVisible
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " Description "
    Public ReadOnly Property ActivityLevelDsc As String Implements ILKActivityLevelViewModel.ActivityLevelDsc
        Get
            ' The placeholder text gives designers and empty items something to display.
            If Bootstrapper.isDesignMode Then Return "(ActivityLevelDsc Value)"
            If LKActivityLevelModel Is Nothing Then Return "(ActivityLevelDsc Value)"
            Return LKActivityLevelModel.ActivityLevelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityLevelDsc_Label As String
        Get
            Dim strReturnValue As String = ""
            If Not UserGetLabelDsc("ActivityLevelDsc", strReturnValue) Then strReturnValue = Language.GetLanguageString("ActivityLevelDsc", "Activity Level")
            Return strReturnValue
        End Get
    End Property
    Public ReadOnly Property ActivityLevelDsc_Visible As Boolean
        Get
            Dim intCheckVisible As Integer = UserCodeCheckVisibility("ActivityLevelDsc")
            Select Case intCheckVisible
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' For the description, code 2 shows the field only when it has text, so code 2
                    ' with an empty description hides it.
                    If ActivityLevelDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " Archive "
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Items without a model count as not archived, so the non-archive filters keep them.
            If LKActivityLevelModel Is Nothing Then Return False
            Return LKActivityLevelModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strReturnValue As String = ""
            If Not UserGetLabelDsc("Archive", strReturnValue) Then strReturnValue = Language.GetLanguageString("Archive", "Archive")
            Return strReturnValue
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim intCheckVisible As Integer = UserCodeCheckVisibility("Archive")
            Select Case intCheckVisible
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True
            End Select
            Return False

        End Get
    End Property
#End Region
#Region " Display Name "
    ''' <summary>
    ''' Returns a short description for the UI
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim strAbbrv As String = GetAbbrv()
            ' An empty result from GetAbbrv falls back to an abbreviation of DisplayName, which
            ' may itself come from ActivityLevelDsc.
            If strAbbrv = "" Then strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return strAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName As String = GetDisplayName()
            ' An empty result from GetDisplayName falls back to the description.
            If strDisplayName = "" Then strDisplayName = ActivityLevelDsc
            Return strDisplayName
        End Get
    End Property
#End Region

#End Region

#Region " Methods "
    ''' <summary>
    ''' Proxy
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim proxyLK As New ActivityLevelProxy
        ' Fetches a single record by ID with UseMaster set to False.
        Dim replyLK = Await proxyLK.ActivityLevelLookupItemAsync(ID, False)
        ' On failure the current model stays in place and the converted proxy reply is returned.
        If Not replyLK.Success Then Return replyLK.ToServerReplyContext

        ' Replacing the model raises no property change here, so bound views refresh only when
        ' something else notifies them.
        LKActivityLevelModel = replyLK.Model
        Return New ServerReplyContext
    End Function

#End Region
End Class
