' Contact consent lookup records are wrapped in view models for a list view. The collection class
' fetches models through ContactConsentProxy, wraps each one in an item view model that points
' back to the collection, and exposes a filtered, size-capped sequence plus localized column
' labels. When no list is loaded, reading vmFilteredLK may start a background load keyed on the
' current filter. That load replaces vmLK, raises a change notification for vmFilteredLK and
' selects the first shown, non-archived item. FilterChanged clears vmLK so the next read loads
' again. Item view models read through to their model, with fallbacks in design mode or when no
' model is attached.
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Linq
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' The class holds a collection of LKContactConsentViewModel reflecting the model list. In addition it holds properties that are specific to the viewmodel list and therefore do not belong to the model list.
''' </summary>
''' <remarks>
''' The properties in this viewmodel would typically hold information that relates to the list and the view of the list. Examples
''' of properties in this class include header labels of a view grid, lookup collections, sorting. 
''' </remarks>
Public Class LKContactConsentViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' the contact consent viewmodel list
    ''' </summary>
    ''' <remarks>This is an observable collection of LKContactConsentViewModels.</remarks>
    Private m_vmLK As ObservableCollection(Of LKContactConsentViewModel)
    ''' <summary>
    ''' Filter text of the background load now running, or Nothing. It stops repeated reads of
    ''' vmFilteredLK from starting duplicate loads for the same filter.
    ''' </summary>
    Private m_LoadingFilter As String

    ''' <summary>
    ''' Returns Nothing until a list is loaded. After that, a non-Nothing GetFilteredLKList result
    ''' is returned as is. Otherwise it returns the first LookupTakeNo items, leaving out archived
    ''' ones unless IncludeArchive is set. Any exception also yields Nothing.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKContactConsentViewModel)
        Get
            Try
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' Reads made while a search for the same filter is running start no other.
                        If Not Me.LKFilter.Length < 3 AndAlso Me.LKFilter <> m_LoadingFilter Then
                            ' Copied to a local so the background lambda and the finally check use
                            ' the filter as it was here, not later edits to LKFilter.
                            Dim Filter As String = Me.LKFilter
                            m_LoadingFilter = Filter
                            ' The task is not awaited: the getter returns Nothing at once, and the
                            ' view learns of the result through the notification raised when the
                            ' task ends.
                            Task.Run(Async Function()
                                         Try
                                             ' Prefix match on ContactID with single quotes
                                             ' doubled, so a filter of O'B gives ContactID like
                                             ' 'O''B%'.
                                             Await LoadLookupItemsAsync(String.Concat("ContactID like '", Replace(Filter, "'", "''"), "%'"), False)
                                         Finally
                                             ' Cleared only if no later load has replaced the
                                             ' marker, so a newer load for another filter keeps
                                             ' its guard.
                                             If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
                                         End Try
                                         ' Skipped if the load throws, because the exception
                                         ' leaves the lambda after the Finally block runs.
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)

                        End If
                    End If
                    Return Nothing
                End If

                ' A non-Nothing result here bypasses both the archive filter and the LookupTakeNo
                ' cap below.
                Dim FilteredList As IEnumerable(Of LKContactConsentViewModel) = GetFilteredLKList()

                If Not FilteredList Is Nothing Then Return FilteredList

                If EnsembleViewModel.IncludeArchive Then
                    Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try


        End Get
    End Property


    ''' <summary>
    ''' Column header texts come from the language table, with the English text given here as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property Role_ColLabel As String
        Get
            Return Language.GetLanguageString("Role_ColLabel", "Role")
        End Get
    End Property

    Public ReadOnly Property Contact_ColToolTip As String
        Get
            Return Language.GetLanguageString("Contact_ColToolTip", "The type of Contact role the question applies to")
        End Get
    End Property

    Public ReadOnly Property Question_ColLabel As String
        Get
            Return Language.GetLanguageString("Question_ColLabel", "Question")
        End Get
    End Property

    Public ReadOnly Property Date_ColLabel As String
        Get
            Return Language.GetLanguageString("Date_ColLabel", "Date")
        End Get
    End Property

    Public ReadOnly Property Consent_ColLabel As String
        Get
            Return Language.GetLanguageString("Consent_ColLabel", "Consent Given")
        End Get
    End Property


    ''' <summary>
    ''' The setter moves the CollectionChanged subscription from the old collection to the new one,
    ''' so a replaced collection no longer calls ListChanged. Nothing is accepted and leaves no
    ''' subscription.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKContactConsentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKContactConsentViewModel))
            If Not m_vmLK Is Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value
            If Not m_vmLK Is Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("vmLK")

        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' An index of -1 picks the first item whose ShowItem is set and that is not archived, or
    ''' Nothing if none matches. Any other index picks by position in vmFilteredLK, which is
    ''' evaluated again on each call.
    ''' </summary>
    Public Overloads Sub SetSelected(ByVal Index As Integer)

        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub

    ''' <summary>
    ''' Asks the matching item to refresh through LookupChanged. It does nothing when no list is
    ''' loaded or the ID is not in vmLK.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        If vmLK Is Nothing Then Exit Sub
        Dim ModifiedItem As LKContactConsentViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If Not ModifiedItem Is Nothing Then ModifiedItem.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK start a load for the new filter.
        vmLK = Nothing
    End Sub


    Private m_ContactConsentTitle As String
    Public Property ContactConsentTitle As String
        Get
            Return m_ContactConsentTitle
        End Get
        Set(value As String)
            ' A notification is raised only when ChangePropertyValue returns True.
            If ChangePropertyValue(m_ContactConsentTitle, value, "") Then RaisePropertyChanged("ContactConsentTitle")
        End Set
    End Property

    ''' <summary>
    ''' Always ends with vmLK set to a new collection, so a failed server call leaves an empty list
    ''' rather than Nothing. Because vmLK is then not Nothing, vmFilteredLK does not reload until
    ''' FilterChanged clears it. The server reply is returned unchanged.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim proxy = New ContactConsentProxy
        Dim ServerReply = Await proxy.ContactConsentLookupAsync(Predicate, UseMaster)
        If Not ServerReply.Success Then
            vmLK = New ObservableCollection(Of LKContactConsentViewModel)
        Else

            ' The collection is assigned before it is filled, so ListChanged is called once for
            ' each item added.
            vmLK = New ObservableCollection(Of LKContactConsentViewModel)

            For Each Model In ServerReply.ModelList
                Dim vmModel As LKContactConsentViewModel = New LKContactConsentViewModel
                vmModel.LKContactConsentModel = Model
                ' Each item gets this collection as its parent.
                vmModel.ParentCollection = Me
                vmLK.Add(vmModel)
            Next

        End If

        RaisePropertyChanged("vmFilteredLK")
        ' Initial selection runs only for a non-empty list.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return ServerReply

    End Function


    ''' <summary>
    ''' Loads nothing and returns a new reply. Data arrives only through LoadLookupItemsAsync,
    ''' started from vmFilteredLK.
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function


End Class

''' <summary>
''' The LKContactConsentViewModel class holds all properties for the class that relate either to the properties or the view of the object.
''' </summary>
''' <remarks>This holds everything required to be displayed in the view of a Contact Consent.</remarks>
Public Class LKContactConsentViewModel
    Inherits LKBaseViewModel
    Implements ILKContactConsentViewModel

    ''' <summary>
    ''' Source for every read-through property below; each one checks this for Nothing before
    ''' reading it.
    ''' </summary>
    Public Property LKContactConsentModel As LKContactConsentModel Implements ILKContactConsentViewModel.LKContactConsentModel

    Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or without a model, the fixed GUID parsed here is returned instead of
            ' the model's ID.
            If Bootstrapper.isDesignMode OrElse LKContactConsentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKContactConsentModel.ID
        End Get
    End Property

    Public ReadOnly Property ContactConsent_Label As String
        Get
            Dim tmpDsc As String = ""
            ' A label from UserGetLabelDsc takes priority; otherwise the language string is used,
            ' with the English default given here.
            If Not UserGetLabelDsc("ContactConsent", tmpDsc) Then tmpDsc = Language.GetLanguageString("ContactConsent", "Contact Consent")
            Return tmpDsc
        End Get
    End Property

    Public ReadOnly Property ContactConsent_Visible As Boolean
        Get
            ' Hidden maps to False, Visible and Mandatory map to True, and any other value maps to
            ' False.
            Select Case UserCodeCheckVisibility("ContactConsent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID As Guid Implements ILKContactConsentViewModel.ContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKContactConsentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKContactConsentModel.ContactID
        End Get
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim tmpDsc As String = ""
            If Not UserGetLabelDsc("ContactID", tmpDsc) Then tmpDsc = Language.GetLanguageString("ContactID", "Contact ID")
            Return tmpDsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsentQuestion As Guid Implements ILKContactConsentViewModel.ConsentQuestion
        Get
            If Bootstrapper.isDesignMode OrElse LKContactConsentModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKContactConsentModel.ConsentQuestion
        End Get
    End Property

    Public ReadOnly Property ConsentQuestion_Label As String
        Get
            Dim tmpDsc As String = ""
            If Not UserGetLabelDsc("ConsentQuestion", tmpDsc) Then tmpDsc = Language.GetLanguageString("ConsentQuestion", "Consent Question")
            Return tmpDsc
        End Get
    End Property

    Public ReadOnly Property ConsentQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsentDate As Date? Implements ILKContactConsentViewModel.ConsentDate
        Get
            ' Design mode or a missing model gives the fixed date parsed here. Otherwise the
            ' model's value passes through, so an unset date stays Nothing.
            If Bootstrapper.isDesignMode OrElse LKContactConsentModel Is Nothing Then Return CDate("01-Jan-2000")
            If LKContactConsentModel.ConsentDate.HasValue Then Return LKContactConsentModel.ConsentDate Else Return Nothing
        End Get
    End Property

    Public ReadOnly Property ConsentDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("ConsentDate", val) Then
                ' A user-formatted value takes priority. Otherwise a set date is shown as a
                ' two-digit day, the abbreviated month name in the current UI culture and a
                ' two-digit year, and an unset date gives an empty string.
                If ConsentDate.HasValue = True Then val = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate)
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property ConsentDate_Label As String
        Get
            Dim tmpDsc As String = ""
            If Not UserGetLabelDsc("ConsentDate", tmpDsc) Then tmpDsc = Language.GetLanguageString("ConsentDate", "Consent Date")
            Return tmpDsc
        End Get
    End Property

    Public ReadOnly Property ConsentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' Unlike the other fields, Mandatory hides this field when there is no date.
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory : If ConsentDate.HasValue = False Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConsentGiven As Boolean Implements ILKContactConsentViewModel.ConsentGiven
        Get
            ' Nothing converts to False for a Boolean, so design mode or a missing model reads as
            ' consent not given.
            If Bootstrapper.isDesignMode OrElse LKContactConsentModel Is Nothing Then Return Nothing
            Return LKContactConsentModel.ConsentGiven
        End Get
    End Property

    Public ReadOnly Property ConsentGiven_Label As String
        Get
            Dim tmpDsc As String = ""
            If Not UserGetLabelDsc("ConsentGiven", tmpDsc) Then tmpDsc = Language.GetLanguageString("ConsentGiven", "Consent Given")
            Return tmpDsc
        End Get
    End Property

    Public ReadOnly Property ConsentGiven_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentGiven")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Uses GetAbbrv when it returns text; an empty result falls back to an abbreviation
            ' built from DisplayName.
            Dim tmpAbbrv As String = GetAbbrv()
            If tmpAbbrv = "" Then tmpAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return tmpAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim tmpDsc As String = GetDisplayName()
            Return tmpDsc
        End Get
    End Property

    ''' <summary>
    ''' On success, the fetched model replaces this item's model and a new ServerReplyContext is
    ''' returned rather than the server reply. On failure, the model is left as it was and the
    ''' converted reply is returned. No property change notification is raised here.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim proxy = New ContactConsentProxy
        Dim ServerReply = Await proxy.ContactConsentLookupItemAsync(ID, False)
        If ServerReply.Success Then
            LKContactConsentModel = ServerReply.Model
        Else
            Return ServerReply.ToServerReplyContext()
        End If
        Return New ServerReplyContext

    End Function

End Class
