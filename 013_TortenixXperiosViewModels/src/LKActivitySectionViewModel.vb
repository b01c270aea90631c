' Backs an activity-section lookup list. The collection loads models through ActivitySectionProxy
' and wraps each one in an LKActivitySectionViewModel that points back to the collection. It then
' exposes a filtered, size-limited view for binding. Selection is resolved against that filtered
' view, so the filter and archive settings also decide which item can become current. Each item
' exposes its model's fields, plus a label and a visibility flag per field taken from user
' settings. It returns placeholder values in design mode or before a model is set, and
' EnsureItemLoadedAsync can fetch that model later by ID.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports System.Text.Json
Imports System.Collections.ObjectModel

Public Class LKActivitySectionViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Holds every loaded item, with no filter applied; VMFilteredLK is always computed from this
    ''' list on each read.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKActivitySectionViewModel)
    Public Property VMLK() As ObservableCollection(Of LKActivitySectionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKActivitySectionViewModel))
            ' The handler is detached from the old collection before the new one is stored, so
            ' only the collection currently held stays subscribed.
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

    ''' <summary>
    ''' Rebuilt on each read rather than cached, which is why LoadLookupItemsAsync raises a change
    ''' notification for it after replacing VMLK.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKActivitySectionViewModel)
        Get
            ' Text shaped like a GUID (36 characters with "-" at position 8) takes this
            ' branch. It matches the item ID, ignoring case, and it applies
            ' neither the archive filter nor the LookupTakeNo limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) String.Equals(x.ID.ToString, LKFilter, StringComparison.OrdinalIgnoreCase))
            Else
                Try
                    ' Returns Nothing rather than an empty sequence when nothing has been loaded
                    ' yet.
                    If VMLK Is Nothing Then Return Nothing

                    ' When GetFilteredLKList returns a list, that list replaces the text match
                    ' below, and only the archive filter and the LookupTakeNo limit are applied to
                    ' it.
                    Dim xLK As IEnumerable(Of LKActivitySectionViewModel) = GetFilteredLKList()

                    If xLK IsNot Nothing Then
                        'Existing Filtered List
                        If XperiosViewModel.IncludeArchive Then
                            Return xLK.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return xLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        'Get a New Filtered List
                        If XperiosViewModel.IncludeArchive Then
                            ' Matching is a lowercase substring test. For example, with filter
                            ' "ab", IncludeArchive False and LookupTakeNo 50, the result is the
                            ' first 50 unarchived items whose description contains "ab" in any
                            ' case.
                            Return VMLK.Where(Function(x) x.ActivitySectionDsc.ToLower.Contains(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Archive = False AndAlso x.ActivitySectionDsc.ToLower.Contains(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If


                Catch ex As Exception
                    ' Any exception during filtering yields Nothing, so callers and bindings must
                    ' handle a missing sequence.
                    Return Nothing
                End Try
            End If
        End Get
    End Property


    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Looks the item up in the full list, not the filtered view, so an item hidden by the
        ' filter is still refreshed.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        ' The predicate is passed to the server lookup unchanged, with an empty string by default;
        ' local text filtering happens separately in VMFilteredLK.
        Dim SRC As ServerLKModelListReplyContext(Of LKActivitySectionModel) = Await New ActivitySectionProxy().ActivitySectionLookupAsync(Predicate)
        If Not SRC.Success Then
            ' On failure the list is still replaced with an empty collection, so stale items from
            ' an earlier load do not remain.
            VMLK = New ObservableCollection(Of LKActivitySectionViewModel)
        Else
            VMLK = New ObservableCollection(Of LKActivitySectionViewModel)
            For Each itm In SRC.ModelList
                ' Each item gets a ParentCollection reference back to this collection.
                VMLK.Add(New LKActivitySectionViewModel With {.LKActivitySectionModel = itm, .ParentCollection = Me})
            Next
        End If


        'If AutoSelect is on, then set the current item to selected (if any items in the collection)
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        ' Raised after the optional auto-selection so that bindings re-read the filtered view
        ' built from the new list.
        RaisePropertyChanged("VMFilteredLK")

        ' The reply is returned whether or not the load succeeded, so the caller must check
        ' Success.
        Return SRC

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' An index of -1 means "keep the current item": the filtered item flagged IsCurrent is
        ' chosen, or Nothing if none is flagged or it is filtered out.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault)
        Else
            ' ElementAtOrDefault yields Nothing for any index outside the filtered view. For
            ' example, index 5 on a three-item view passes Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class

Public Class LKActivitySectionViewModel
    Inherits LKBaseViewModel
    Implements ILKActivitySectionViewModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stored in the base class's LKBaseModel, so this typed property and the base share one model;
    ''' ID, Archive and the text fields all read through it.
    ''' </summary>
    Public Property LKActivitySectionModel() As LKActivitySectionModel Implements ILKActivitySectionViewModel.LKActivitySectionModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKActivitySectionModel)
            LKBaseModel = value
            RaisePropertyChanged("LKActivitySectionModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The same guard as the other model-backed properties, so design surfaces and items
            ' without a model still return a value.
            If Bootstrapper.IsDesignMode OrElse LKActivitySectionModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKActivitySectionModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Label As String
        Get
            Dim label As String = ""
            ' When UserGetLabelDsc returns False, the label falls back to the language string
            ' keyed by the field name, with the English text as its default.
            If UserGetLabelDsc("ActivitySection", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Visible As Boolean
        Get
            ' Hide gives False, Show and Notspecified give True, and any other enum value gives
            ' False.
            Select Case UserCodeCheckVisibility("ActivitySection")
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
    Public ReadOnly Property ActivitySectionDsc() As String Implements ILKActivitySectionViewModel.ActivitySectionDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivitySectionModel Is Nothing Then
                ' A placeholder shown in design mode or before a model is set. Because it is
                ' non-empty, ActivitySectionDsc_Visible is True in that state when the setting is
                ' Notspecified.
                Return ("(ActivitySectionDsc Value)")
            Else
                Return LKActivitySectionModel.ActivitySectionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivitySectionDsc_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivitySectionDsc", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivitySectionDsc", "Activity Section")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivitySectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field is shown only if it has text; VB string
                    ' equality treats Nothing as equal to "", so a missing description also hides
                    ' it.
                    If ActivitySectionDsc = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivitySectionNarrative() As String Implements ILKActivitySectionViewModel.ActivitySectionNarrative
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivitySectionModel Is Nothing Then
                Return ("(ActivitySectionNarrative Value)")
            Else
                Return LKActivitySectionModel.ActivitySectionNarrative
            End If
        End Get
    End Property

    Public ReadOnly Property ActivitySectionNarrative_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivitySectionNarrative", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivitySectionNarrative", "Activity Section Narrative")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivitySectionNarrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySectionNarrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as the description: Notspecified shows the narrative only when it
                    ' is non-empty.
                    If ActivitySectionNarrative = "" Then Return False Else Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKActivitySectionModel Is Nothing Then
                ' Items without a model count as not archived, so the unarchived filter in
                ' VMFilteredLK keeps them.
                Return False
            Else
                Return LKActivitySectionModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("Archive", label) = False Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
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

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim strDisplayName As String = GetDisplayName()

            ' An empty display name from GetDisplayName falls back to the description text.
            If strDisplayName = "" Then
                Return ActivitySectionDsc
            End If

            Return strDisplayName
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' The fetch happens only while no model is set; the ID argument, not the ID property,
        ' selects the item, and an already-loaded model is never replaced.
        If LKActivitySectionModel Is Nothing Then
            Dim SRC As ServerLKModelReplyContext(Of LKActivitySectionModel) = Await New ActivitySectionProxy().ActivitySectionLookupItemAsync(ID)
            ' A failed lookup returns its converted reply and leaves the model unset, so a later
            ' call retries.
            If Not SRC.Success Then Return SRC.ToServerReplyContext

            LKActivitySectionModel = SRC.Model
        End If

        Return New ServerReplyContext
    End Function

End Class
