' Loads user lookup records through a data proxy into an observable collection of per-user view
' models, and exposes a filtered, size-capped view of them for picking one. LoadLookupItemsAsync
' replaces vmLK, whose setter moves the change handler to the new collection. It then announces
' vmFilteredLK and picks a default entry through SetSelected(-1), which reads back through that
' filtered view. Each LKUserViewModel wraps one LKUserModel and exposes each field as a value, a
' label and a visibility flag. Values fall back to placeholders in design mode or when no model is
' set, and GetItem swaps in a freshly fetched model for one user.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class LKUserViewModelCollection
    Inherits LKBaseViewModelCollection


    ''' <summary>
    ''' Backing store for vmLK; it is assigned only through the vmLK setter, which keeps the
    ''' CollectionChanged subscription in step with the current collection.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKUserViewModel)
    ''' <summary>
    ''' Recomputed on every read. A non-null result from GetFilteredLKList takes precedence.
    ''' Otherwise entries are matched when EmailSignature starts with LKFilter, ignoring case
    ''' through ToLower. Archived entries are dropped unless IncludeArchive is set, and at most
    ''' LookupTakeNo items are returned. For example, with LookupTakeNo = 2 and three non-archived
    ''' matches, the first two in vmLK order come back. Returns Nothing when vmLK is Nothing or when
    ''' any step throws.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKUserViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' The GetFilteredLKList branch returns a deferred query, so it is re-evaluated on
                ' each enumeration; the fallback branches call ToList and return a snapshot
                ' instead.
                Dim q As IEnumerable(Of LKUserViewModel) = GetFilteredLKList()
                If Not q Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return q.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return q.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' A Nothing EmailSignature or LKFilter makes ToLower throw here, and the
                        ' Catch below turns that into a Nothing result rather than an exception.
                        Return vmLK.Where(Function(x) x.EmailSignature.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) x.EmailSignature.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' The setter unhooks ListChanged from the old collection before hooking the new one, so a
    ''' discarded collection no longer reaches this object. It raises only "vmLK", and
    ''' LoadLookupItemsAsync raises "vmFilteredLK" separately.
    ''' </summary>
    Public Property vmLK As ObservableCollection(Of LKUserViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKUserViewModel))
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
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Index is a position in the filtered sequence, not in vmLK, so it must come from a list bound
    ''' to vmFilteredLK. With -1, the first filtered entry that has ShowItem set and is not archived
    ''' is chosen, or Nothing when no entry qualifies.
    ''' </summary>
    Public Sub SetSelected(Index As System.Int32)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    ''' <summary>
    ''' Searches the full vmLK rather than the filtered view, so an item hidden by the filter is
    ''' still refreshed; an unknown ID does nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Reload the individual item
        Dim LK = (From x In vmLK Where x.ID = ID).FirstOrDefault
        If Not LK Is Nothing Then LK.LookupChanged("")
    End Sub
    ''' <summary>
    ''' Every call builds a brand-new collection, even on failure, so earlier items are always
    ''' discarded. A failed lookup leaves an empty list and no selection, and the reply is still
    ''' returned so the caller can inspect Success.
    ''' </summary>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim uProxy As New DataProxy.UserProxy()

        Dim sqR = Await uProxy.UserLookupAsync(Predicate, UseMaster)
        If Not sqR.Success Then
            vmLK = New ObservableCollection(Of LKUserViewModel)
        Else
            ' A fresh collection is assigned before items are added, so the setter wires
            ' ListChanged first and every Add below raises CollectionChanged on the wired
            ' collection.
            vmLK = New ObservableCollection(Of LKUserViewModel)
            Dim NewVM As LKUserViewModel
            For Each m In sqR.ModelList
                NewVM = New LKUserViewModel
                ' The model and the back-reference are set before Add, so the item already carries
                ' its data when the collection announces it.
                NewVM.LKUserModel = m
                NewVM.ParentCollection = Me
                vmLK.Add(NewVM)
            Next
        End If
        ' Needed because the vmLK setter does not announce the derived filtered view, so bindings
        ' to it would otherwise keep showing the old items.
        RaisePropertyChanged("vmFilteredLK")
        ' The default pick goes through the filter, so CurrentLKModel can still end up Nothing
        ' when every loaded user is archived, hidden or excluded by LKFilter.
        If vmLK.Count > 0 Then
            'Select the first LK value by default
            SetSelected(-1)
        End If
        Return sqR
    End Function

End Class

''' <summary>
''' Each user field follows one pattern: X reads LKUserModel, X_Label uses UserGetLabelDsc's text
''' when it returns True and otherwise a language string with an English default, and X_Visible maps
''' the CheckVisibilityEnum result. For text and nullable fields, Can means visible only when the
''' value is present. For Boolean fields, Can means always visible. Any other enum value yields
''' False.
''' </summary>
Public Class LKUserViewModel
    Inherits LKBaseViewModel
    Implements ILKUserViewModel

    Public Property LKUserModel As LKUserModel Implements ILKUserViewModel.LKUserModel
    ''' <summary>
    ''' Design mode and a missing model both yield an all-zero Guid, so RefreshModifiedItem cannot
    ''' tell such items apart by ID.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKUserModel.ID
            End If
        End Get
    End Property


    Public ReadOnly Property UserID_Label As String
        Get
            Dim dsc As String = ""
            ' dsc is filled by UserGetLabelDsc only when it returns True; otherwise the language
            ' lookup supplies the text, keyed by the field name with a readable English fallback.
            If Not UserGetLabelDsc("UserID", dsc) Then dsc = Language.GetLanguageString("UserID", "User ID")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property UserID_Visible As Boolean
        Get
            ' Under Can, UserID is always visible; unlike the text fields below, it is not tied to
            ' a value.
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EmailSignature As String Implements ILKUserViewModel.EmailSignature
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(EmailSignature Value)"
            Else
                Return LKUserModel.EmailSignature
            End If
        End Get
    End Property
    Public ReadOnly Property EmailSignature_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("EmailSignature", dsc) Then dsc = Language.GetLanguageString("EmailSignature", "Email Signature")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailSignature")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    ' VB's = treats Nothing as equal to "", so both a missing and an empty
                    ' signature hide the field under Can. In design mode the placeholder text is
                    ' non-empty, so the field shows in the designer.
                    If EmailSignature = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields default to False in design mode or without a model rather than showing a
    ''' placeholder.
    ''' </summary>
    Public ReadOnly Property LicenceAllocated As Boolean Implements ILKUserViewModel.LicenceAllocated
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return False
            Else
                Return LKUserModel.LicenceAllocated
            End If
        End Get
    End Property
    Public ReadOnly Property LicenceAllocated_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LicenceAllocated", dsc) Then dsc = Language.GetLanguageString("LicenceAllocated", "Licence Allocated")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    ' A Boolean always has a value, so Can shows the field whether it is True or
                    ' False.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Theme As String Implements ILKUserViewModel.Theme
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(Theme Value)"
            Else
                Return LKUserModel.Theme
            End If
        End Get
    End Property
    Public ReadOnly Property Theme_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Theme", dsc) Then dsc = Language.GetLanguageString("Theme", "Theme")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Theme")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    ' With Theme = "" the field is hidden under Can; with Theme = "Dark" it is
                    ' shown.
                    If Theme = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property WorkEmail As String Implements ILKUserViewModel.WorkEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(WorkEmail Value)"
            Else
                Return LKUserModel.WorkEmail
            End If
        End Get
    End Property
    Public ReadOnly Property WorkEmail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("WorkEmail", dsc) Then dsc = Language.GetLanguageString("WorkEmail", "Work Email")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    ' The same empty-value rule applies to each text field from here through
                    ' Mobile1.
                    If WorkEmail = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Email As String Implements ILKUserViewModel.Email
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKUserModel.Email
            End If
        End Get
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Email", dsc) Then dsc = Language.GetLanguageString("Email", "Email")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    If Email = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Title As String Implements ILKUserViewModel.Title
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(Title Value)"
            Else
                Return LKUserModel.Title
            End If
        End Get
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Title", dsc) Then dsc = Language.GetLanguageString("Title", "Title")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    If Title = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FirstName As String Implements ILKUserViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKUserModel.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("FirstName", dsc) Then dsc = Language.GetLanguageString("FirstName", "First Name")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    If FirstName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LastName As String Implements ILKUserViewModel.LastName
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKUserModel.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LastName", dsc) Then dsc = Language.GetLanguageString("LastName", "Last Name")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    If LastName = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Mobile1 As String Implements ILKUserViewModel.Mobile1
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                Return LKUserModel.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Mobile1", dsc) Then dsc = Language.GetLanguageString("Mobile1", "Mobile 1")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    If Mobile1 = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' In design mode or without a model this returns a non-null Guid, so HasValue is True and the
    ''' field shows under Can. With a model, a missing contact ID passes through as Nothing.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID As Nullable(Of Guid) Implements ILKUserViewModel.ZendevioContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKUserModel.ZendevioContactID.HasValue Then
                    Return LKUserModel.ZendevioContactID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ZendevioContactID", dsc) Then dsc = Language.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    ' Nullable field: under Can, visibility follows HasValue rather than a
                    ' comparison with "".
                    If Not ZendevioContactID.HasValue Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKUserViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return False
            Else
                Return LKUserModel.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("BlockAllCommunication", dsc) Then dsc = Language.GetLanguageString("BlockAllCommunication", "Block All Communication")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read by vmFilteredLK and SetSelected to exclude archived users. Without a model, an item
    ''' counts as not archived, so it passes those filters.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKUserModel Is Nothing Then
                Return False
            Else
                Return LKUserModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("Archive", dsc) Then dsc = Language.GetLanguageString("Archive", "Archive")
            Return dsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Can
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' GetAbbrv is tried first; only an empty result falls back to abbreviating DisplayName, which
    ''' may itself come from EmailSignature when both names are blank.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim RV As String = GetAbbrv()
            If RV = "" Then
                RV = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return RV
        End Get
    End Property
    ''' <summary>
    ''' GetDisplayName is tried first, and EmailSignature is used only when it returns an empty
    ''' or blank string.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Example: FirstName "" and LastName "" give " ", Trim makes that empty, so
            ' EmailSignature is shown instead. "Ann" and "" give "Ann ", which is kept as is.
            Dim RV As String = GetDisplayName()
            If Trim(RV) = "" Then
                RV = EmailSignature
            End If
            Return RV
        End Get
    End Property
    ''' <summary>
    ''' Uses the same first-plus-last-name text as GetDisplayName, so AbbrvDsc's fallback matters
    ''' only when this abbreviation comes back empty.
    ''' </summary>
    Public Overrides Function GetAbbrv() As String
        Return CoreFunctions.GetAbbreviation(FirstName & " " & LastName)
    End Function
    Public Overrides Function GetDisplayName() As String
        ' The joining space is always present, so this never returns "" by itself; DisplayName
        ' relies on Trim to detect blank names.
        Return FirstName & " " & LastName
    End Function

    ''' <summary>
    ''' Fetches one user by ID and replaces LKUserModel only on success. A failed call returns the
    ''' proxy's reply converted to a ServerReplyContext and leaves the current model untouched.
    ''' Success returns a new, default ServerReplyContext rather than the proxy's reply.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim uProxy As New DataProxy.UserProxy()

        Dim sqR = Await uProxy.UserLookupItemAsync(ID, False)
        If Not sqR.Success Then Return sqR.ToServerReplyContext

        LKUserModel = sqR.Model
        Return New ServerReplyContext

    End Function


End Class
