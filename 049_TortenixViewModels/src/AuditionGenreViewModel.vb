' View model for one record that links an audition to a genre. It exposes the record's three Guid
' fields to UI binding, each with a label, a visibility flag and a tooltip. Getters read from
' ItemModel when one is loaded and otherwise from the LK view model built in InitLookupViewModel.
' Setters write into ItemModel, mark this item (and, when attached, its parent collection) as
' modified, and report the old value through PropertyModified. Genre details come from the
' LKGenreViewModel whose ID matches Genre, taken from the parent collection's GenreLK when there
' is a parent, or from this item's own list otherwise.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels


Partial Public Class AuditionGenreViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Backing field for ParentCollection; assigning through the property also keeps the base
    ''' class's ParentListCollection in step.
    ''' </summary>
    Private m_ParentCollection As AuditionGenreViewModelCollection

    Public Property ParentCollection() As AuditionGenreViewModelCollection
        Get
            Return Me.m_ParentCollection
        End Get
        Set(ByVal value As AuditionGenreViewModelCollection)

            ' ChangePropertyValue gets an empty name, so the notification is raised here
            ' explicitly, and ParentListCollection is updated only when the value actually
            ' changed.
            If ChangePropertyValue(Of AuditionGenreViewModelCollection)(Me.m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                Me.ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view over ItemModelBase, so base-class code and this class always work on the same
    ''' model object.
    ''' </summary>
    Public Property ItemModel As Models.AuditionGenreModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Models.AuditionGenreModel)
            Me.ItemModelBase = value
        End Set
    End Property

    <VSEditor("tblAuditionGenre", "AuditionGenre")> _
    Public Property AuditionGenre() As Guid
        Get
            ' Resolution order: a fixed placeholder in design mode, then the loaded item model,
            ' then the "ID" value of the LK view model, and otherwise Nothing, which Visual Basic
            ' converts to the default Guid.
            If Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then : Return ItemModel.AuditionGenre
            ElseIf Not (Me.LKAuditionGenreViewModel Is Nothing) Then
                Return Me.LKAuditionGenreViewModel.GetValue(Of Guid)("ID")
            Else : Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Requires ItemModel to be assigned; the old value is captured before the change so
            ' PropertyModified can receive it.
            Dim holdvalue As Guid = ItemModel.AuditionGenre
            If ChangePropertyValue(Of Guid)(ItemModel.AuditionGenre, value, "AuditionGenre") Then RaisePropertyChanged("AuditionGenre")
            ' MarkAsModified and the Modified flags run even when ChangePropertyValue reports no
            ' change, so assigning the same value still flags the record.
            ItemModel.MarkAsModified()
            ' Only an attached item flags its parent collection; a detached item flags only
            ' itself.
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("AuditionGenre", holdvalue, True)
        End Set
    End Property
    Public ReadOnly Property AuditionGenre_Label() As String
        Get
            Dim retstr As String = ""
            ' UserGetLabelDsc fills retstr through its ByRef argument when a user label exists;
            ' when it returns False, the text comes from EnsembleViewModel.GetTextString using a
            ' key and a default.
            If Not UserGetLabelDsc("AuditionGenre", retstr) Then
                retstr = EnsembleViewModel.GetTextString("AuditionGenre", "Audition Genre")
            End If
            Return retstr
        End Get
    End Property
    Public ReadOnly Property AuditionGenre_Visible() As Boolean
        Get
            ' HIDDEN gives False and FORCE_VISIBLE gives True; AUTO gives True whatever ViewMode
            ' is; any other value falls through to the final False.
            Select Case UserCodeCheckVisibility("AuditionGenre")
                Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FORCE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AUTO
                    If Not Me.ViewMode = 0 Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property AuditionGenre_ToolTip() As String
        Get
            Dim retstr As String = UserDefinedToolTip("AuditionGenre")
            ' An empty user-defined tooltip is replaced by a fixed prompt.
            If retstr = "" Then retstr = "Enter AuditionGenre"
            Return retstr
        End Get
    End Property

    <VSEditor("tblAuditionGenre", "Audition")> _
    Public Property Audition() As Guid
        Get
            ' Same resolution order as AuditionGenre, but the fallback reads the "Audition" value
            ' from the LK view model.
            If Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then : Return ItemModel.Audition
            ElseIf Not (Me.LKAuditionGenreViewModel Is Nothing) Then
                Return Me.LKAuditionGenreViewModel.GetValue(Of Guid)("Audition")
            Else : Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Same update sequence as the AuditionGenre setter: keep the old value, change it,
            ' flag the record, then report the change.
            Dim holdvalue As Guid = ItemModel.Audition
            If ChangePropertyValue(Of Guid)(ItemModel.Audition, value, "Audition") Then RaisePropertyChanged("Audition")
            ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Audition", holdvalue, True)
        End Set
    End Property
    Public ReadOnly Property Audition_Label() As String
        Get
            Dim retstr As String = ""
            If Not UserGetLabelDsc("Audition", retstr) Then
                retstr = EnsembleViewModel.GetTextString("Audition", "Audition")
            End If
            Return retstr
        End Get
    End Property
    Public ReadOnly Property Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FORCE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AUTO
                    If Not Me.ViewMode = 0 Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Audition_ToolTip() As String
        Get
            Dim retstr As String = UserDefinedToolTip("Audition")
            If retstr = "" Then retstr = "Enter Audition"
            Return retstr
        End Get
    End Property

    <VSEditor("tblAuditionGenre", "Genre")> _
    Public Property Genre() As Guid
        Get
            If Bootstrapper.isDesignMode Then : Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then : Return ItemModel.Genre
            ElseIf Not (Me.LKAuditionGenreViewModel Is Nothing) Then
                ' Fallback reads the "Genre" value from the LK view model.
                Return Me.LKAuditionGenreViewModel.GetValue(Of Guid)("Genre")
            Else : Return Nothing
            End If
        End Get
        Set(ByVal value As Guid)
            ' Same update sequence as the other key setters; changing Genre also makes a cached
            ' Genre_GenreLK stale, and its getter detects that by ID.
            Dim holdvalue As Guid = ItemModel.Genre
            If ChangePropertyValue(Of Guid)(ItemModel.Genre, value, "Genre") Then RaisePropertyChanged("Genre")
            ItemModel.MarkAsModified()
            If Attached Then
                Me.ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified("Genre", holdvalue, True)
        End Set
    End Property
    Public ReadOnly Property Genre_Label() As String
        Get
            Dim retstr As String = ""
            If Not UserGetLabelDsc("Genre", retstr) Then
                retstr = EnsembleViewModel.GetTextString("Genre", "Genre")
            End If
            Return retstr
        End Get
    End Property
    Public ReadOnly Property Genre_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FORCE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AUTO
                    If Not Me.ViewMode = 0 Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Genre_ToolTip() As String
        Get
            Dim retstr As String = UserDefinedToolTip("Genre")
            If retstr = "" Then retstr = "Enter Genre"
            Return retstr
        End Get
    End Property

    ''' <summary>
    ''' A user-defined size is used only when it is positive; zero or a negative value falls back to
    ''' 800 wide here and 300 high for FormHeight.
    ''' </summary>
    Public ReadOnly Property FormWidth() As Integer
        Get
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else : Return 800
            End If
        End Get
    End Property
    Public ReadOnly Property FormHeight() As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else : Return 300
            End If
        End Get
    End Property


    Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKAuditionGenreViewModel)

    ''' <summary>
    ''' Returns the object InitLookupViewModel assigned to the base LKViewModel, typed as
    ''' LKAuditionGenreViewModel.
    ''' </summary>
    Public ReadOnly Property LKAuditionGenreViewModel As LKAuditionGenreViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection; a standalone item returns Nothing.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else : Return Me.ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else : Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection is assigned first so the Attach branch can add this item to the
    ''' collection's vmList; Attach set to True therefore needs a non-null collection.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As AuditionGenreViewModelCollection, ByVal Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach

        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        ' Starts on the first tab, sets the item type description, and builds the menu and toolbar
        ' only outside design mode.
        Me.SelectedTabIndex = 0
        Me.ItemTypeDsc = "AuditionGenres"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    Protected Overrides Sub LoadLinkedTables()
    End Sub

    Protected Overrides Sub InitLookupViewModel()
        ' The LK view model starts with a new LKAuditionGenreModel and serves as the fallback
        ' source for the key getters when ItemModel is Nothing.
        Dim vm As New LKAuditionGenreViewModel

        vm.LKAuditionGenreModel = New Models.LKAuditionGenreModel

        Me.LKViewModel = vm


    End Sub


    Private m_AuditionLK As List(Of LKAuditionViewModel)

    ''' <summary>
    ''' Valid only for a standalone item: with a parent collection the getter throws. The setter
    ''' raises "Audition" so the bound Audition field refreshes.
    ''' </summary>
    Public Property AuditionLK() As List(Of LKAuditionViewModel)
        Get
            If Not Me.ParentCollection Is Nothing Then
                Throw New Exception("You cannot refer to AuditionLK When using this model with a parent collection")
            End If
            Return Me.m_AuditionLK
        End Get
        Set(ByVal value As List(Of LKAuditionViewModel))
            If ChangePropertyValue(Of List(Of LKAuditionViewModel))(Me.m_AuditionLK, value, "") Then
                RaisePropertyChanged("Audition")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableAuditionLK() As List(Of LKAuditionViewModel)
        Get
            ' A non-null sequence from the base GetAvailableLK takes precedence; otherwise only
            ' non-archived AuditionLK entries are offered, and Nothing is returned when there is
            ' no list.
            Dim availableList As IEnumerable(Of LKAuditionViewModel) = Me.GetAvailableLK(Of LKAuditionViewModel)()
            If Not availableList Is Nothing Then Return availableList.ToList
            If Not Me.AuditionLK Is Nothing Then
                Return (From c As LKAuditionViewModel In Me.AuditionLK Where c.Archive = False).ToList
            Else : Return Nothing
            End If
        End Get
    End Property

    Private m_GenreLK As List(Of LKGenreViewModel)

    ''' <summary>
    ''' Items with a parent collection share the collection's GenreLK; m_GenreLK is read only for a
    ''' standalone item, whose list LoadLookups fills.
    ''' </summary>
    Public Property GenreLK() As List(Of LKGenreViewModel)
        Get
            If Not Me.ParentCollection Is Nothing Then
                Return Me.ParentCollection.GenreLK
            End If
            Return Me.m_GenreLK
        End Get
        Set(ByVal value As List(Of LKGenreViewModel))
            If ChangePropertyValue(Of List(Of LKGenreViewModel))(Me.m_GenreLK, value, "") Then
                RaisePropertyChanged("Genre")
            End If
        End Set
    End Property
    Public ReadOnly Property AvailableGenreLK() As List(Of LKGenreViewModel)
        Get
            ' Same precedence as AvailableAuditionLK; for example, a GenreLK of three entries with
            ' one archived yields two choices.
            Dim availableList As IEnumerable(Of LKGenreViewModel) = Me.GetAvailableLK(Of LKGenreViewModel)()
            If Not availableList Is Nothing Then Return availableList.ToList
            If Not Me.GenreLK Is Nothing Then
                Return (From c As LKGenreViewModel In Me.GenreLK Where c.Archive = False).ToList
            Else : Return Nothing
            End If
        End Get
    End Property

    Private m_Genre_GenreLK As LKGenreViewModel

    Public Property Genre_GenreLK() As LKGenreViewModel
        Get

            ' When the parent record card's runtime type is exactly GenreViewModel (not a
            ' subclass), that card's own LKGenreViewModel is returned. Otherwise the result is
            ' Nothing when the relevant list is missing. The cached entry is reused while its ID
            ' equals Genre; when Genre moves from A to B, the cache no longer matches and the list
            ' is searched again.
            If Not Me.ParentCollection Is Nothing AndAlso Not Me.ParentCollection.ParentRecordCardViewModel Is Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(GenreViewModel) Then
                Return CType(Me.ParentCollection.ParentRecordCardViewModel, GenreViewModel).LKGenreViewModel
            ElseIf Not Me.ParentCollection Is Nothing AndAlso Me.ParentCollection.GenreLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.GenreLK Is Nothing Then
                Return Nothing
            ElseIf m_Genre_GenreLK Is Nothing OrElse Not m_Genre_GenreLK.ID = Me.Genre Then
                ' The cache is cleared before searching, so when no entry matches Genre the getter
                ' returns Nothing rather than the stale entry.
                m_Genre_GenreLK = Nothing
                If Not Me.ParentCollection Is Nothing Then
                    For Each plk As LKGenreViewModel In Me.ParentCollection.GenreLK
                        If plk.ID = Me.Genre Then
                            m_Genre_GenreLK = plk
                            Exit For
                        End If
                    Next
                Else
                    For Each plk As LKGenreViewModel In Me.GenreLK
                        If plk.ID = Me.Genre Then
                            m_Genre_GenreLK = plk
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_Genre_GenreLK
        End Get
        Set(value As LKGenreViewModel)
            ' Stores the chosen entry and copies its ID into Genre only when they differ. Setting
            ' Nothing clears the cache but leaves Genre unchanged.
            m_Genre_GenreLK = value
            If Not m_Genre_GenreLK Is Nothing AndAlso Not Me.Genre = m_Genre_GenreLK.ID Then
                Me.Genre = m_Genre_GenreLK.ID
                ' Adds a second modification flag on top of the one the Genre setter already
                ' raises: the parent collection when attached, otherwise this item.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else : Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Genre_DisplayName() As String
        Get
            ' The genre display properties all read through Genre_GenreLK: placeholders in design
            ' mode, and Nothing or False when no entry matches.
            If Bootstrapper.isDesignMode Then : Return "(DisplayName)"
            ElseIf Not Me.Genre_GenreLK Is Nothing Then
                Return Me.Genre_GenreLK.DisplayName
            Else : Return Nothing
            End If
        End Get
    End Property
    <VSEditor("tblGenre", "GenreDsc", MaxLength:=30)> _
    Public ReadOnly Property Genre_GenreDsc() As String
        Get
            If Bootstrapper.isDesignMode Then : Return "(GenreDsc Value)"
            ElseIf Not Me.Genre_GenreLK Is Nothing Then
                Return Me.Genre_GenreLK.GenreDsc
            Else : Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Genre_GenreDsc_Label() As String
        Get
            Dim retstr As String = ""
            If Not UserGetLabelDsc("Genre_GenreDsc", retstr) Then
                retstr = EnsembleViewModel.GetTextString("GenreDsc", "Genre")
            End If
            Return retstr
        End Get
    End Property
    Public ReadOnly Property Genre_GenreDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FORCE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AUTO
                    ' In AUTO with ViewMode 0, the description shows only when it is non-empty;
                    ' Visual Basic string comparison treats Nothing as "", so an unmatched genre
                    ' also hides it.
                    If Not Me.ViewMode = 0 Then
                        Return True
                    Else : Return Not Me.Genre_GenreDsc = ""
                    End If
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblGenre", "Archive")> _
    Public ReadOnly Property Genre_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then : Return False
            ElseIf Not Me.Genre_GenreLK Is Nothing Then
                Return Me.Genre_GenreLK.Archive
            Else : Return False
            End If
        End Get
    End Property
    Public ReadOnly Property Genre_Archive_Label() As String
        Get
            Dim retstr As String = ""
            If Not UserGetLabelDsc("Genre_Archive", retstr) Then
                retstr = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return retstr
        End Get
    End Property
    Public ReadOnly Property Genre_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FORCE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AUTO
                    If Not Me.ViewMode = 0 Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblGenre", "Position")> _
    Public ReadOnly Property Genre_Position() As Integer
        Get
            ' With no matching entry, Nothing converts to 0 for an Integer.
            If Bootstrapper.isDesignMode Then : Return 1
            ElseIf Not Me.Genre_GenreLK Is Nothing Then
                Return Me.Genre_GenreLK.Position
            Else : Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Genre_Position_Label() As String
        Get
            Dim retstr As String = ""
            If Not UserGetLabelDsc("Genre_Position", retstr) Then
                retstr = EnsembleViewModel.GetTextString("Position", "Position")
            End If
            Return retstr
        End Get
    End Property
    Public ReadOnly Property Genre_Position_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Genre_Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.HIDDEN
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.FORCE_VISIBLE
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AUTO
                    ' In AUTO with ViewMode 0, the position shows only when it is not 0; for
                    ' example, an unmatched genre gives Position 0, so the field is hidden.
                    If Not Me.ViewMode = 0 Then
                        Return True
                    Else : Return Not Me.Genre_Position = Nothing
                    End If
            End Select
            Return False
        End Get
    End Property

    Public Shared ReadOnly Property AuditionGenreViewModel_DesignMode As AuditionGenreViewModel
        Get
            ' Design-time instance attached to a fresh collection with an empty model, so
            ' designers can bind against a populated object.
            Dim vm As New AuditionGenreViewModel(New AuditionGenreViewModelCollection, True)
            Dim m As New Models.AuditionGenreModel
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property
    Public ReadOnly Property AuditionGenres_label() As String
        Get
            ' Language.GetLanguageString looks up the key and returns the given text as the
            ' fallback.
            Return Language.GetLanguageString("AuditionGenres_Label", "Audition Genre(s)")
        End Get
    End Property

    Public ReadOnly Property AvaliableGenre_label() As String
        Get
            Return Language.GetLanguageString("AvailableGenre_Label", "Avaliable Genre")
        End Get
    End Property

End Class
