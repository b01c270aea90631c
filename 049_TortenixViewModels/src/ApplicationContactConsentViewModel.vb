' Binds one row of the application-contact-consent table to the UI. Typed properties wrap
' ApplicationContactConsentModel fields, each with _Label, _Visible and _ToolTip companions that
' defer to user-defined overrides before built-in text. GetItem fetches the row through
' ApplicationContactConsentProxy and Save writes it back, wrapped by OKToSave and the before/after
' user-code hooks. Consent-question details are not stored on the row; they come from a lookup
' item resolved by the ConsentQuestion key, taken from the parent record card, the parent
' collection's list, or a list loaded here. Field setters flag the model, this object and, when
' attached, the parent collection as modified.
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class ApplicationContactConsentViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Constructors"
    ''' <summary>
    ''' ParentCollection is assigned before ViewModelInitialisation so that later code can already
    ''' reach the parent; when Attach is True the parent must not be Nothing, because the new object
    ''' is appended to its vmList straight away.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ApplicationContactConsentViewModelCollection, ByVal Attach As Boolean)
        MyBase.New()
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' Attached objects join the parent's vmList and later pass their Modified flag on to the
        ' parent; a detached one tracks modification only on itself.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

    ''' <summary>
    ''' Sets the starting tab and the item type description; the menu toolbar is defined only at run
    ''' time, so a designer can create the object without it.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "ApplicationContactConsents"
        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' Nothing extra is loaded for this table, but GetItem still calls this hook after assigning
    ''' the fetched model and before AfterGetItem.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Backing store for ParentCollection; it stays Nothing when the object stands alone, which
    ''' makes GetItem load its own lookups and ConsentQuestionLK use the local list.
    ''' </summary>
    Private m_ParentCollection As ApplicationContactConsentViewModelCollection
    ''' <summary>
    ''' Reference to the parent List ViewModel
    ''' </summary>
    Public Property ParentCollection As ApplicationContactConsentViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(value As ApplicationContactConsentViewModelCollection)
            ' The change notification and the copy into ParentListCollection happen only when
            ' ChangePropertyValue returns True, so reassigning the same collection does nothing
            ' further.
            If ChangePropertyValue(m_ParentCollection, value) Then
                RaisePropertyChanged(NameOf(ParentCollection))
                ParentListCollection = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reference to the model
    ''' </summary>
    Public Property ItemModel As ApplicationContactConsentModel
        Get
            ' ItemModel and ItemModelBase are the same object seen at two types; GetItem sets it
            ' through ItemModel, while the design-mode factory sets ItemModelBase directly.
            Return ItemModelBase
        End Get
        Set(value As ApplicationContactConsentModel)
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "Tables"
#Region "tblApplicationContactConsent"

#Region "ApplicationContactConsent"

    ''' <summary>
    ''' Unique primary key of this table
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblApplicationContactConsent", "ApplicationContactConsent")>
    Public Property ApplicationContactConsent As Guid
        Get
            ' Field getters follow one pattern: a fixed value in design mode, the model's value
            ' when a model is loaded, otherwise the Guid default, so bindings can read before
            ' GetItem has completed.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationContactConsent
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Setters need a loaded ItemModel, since they read it without a Nothing check. The old
            ' value is captured before ChangePropertyValue overwrites it, because PropertyModified
            ' needs the value from before the edit.
            Dim Before As Guid = ItemModel.ApplicationContactConsent
            If ChangePropertyValue(ItemModel.ApplicationContactConsent, value, "ApplicationContactConsent") Then
                RaisePropertyChanged("ApplicationContactConsent")
            End If
            ' These flags are set even when ChangePropertyValue finds the value unchanged, so
            ' assigning the current value still makes the item dirty; an attached item also flags
            ' its parent collection.
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            ' PropertyModified receives the field name and the pre-edit value; the other field
            ' setters below repeat this same capture, compare, flag and report sequence.
            PropertyModified("ApplicationContactConsent", Before, True)
        End Set
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property ApplicationContactConsent_Label As String
        Get
            Dim Res As String = ""
            ' A label the user has defined for the field wins; otherwise GetTextString is asked
            ' for the text under the field-name key, with the English default as fallback.
            If Not UserGetLabelDsc(NameOf(ApplicationContactConsent), Res) Then
                Return GetTextString("ApplicationContactConsent", "Application Contact Consent")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Description of Field/Property; MAXLEN:
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ApplicationContactConsent_Visible As Boolean
        Get
            ' Only an explicit VisHide hides the field; VisForce shows it, VisDefault shows it in
            ' view mode and in edit alike, and any other result from UserCodeCheckVisibility falls
            ' through to False.
            Select Case UserCodeCheckVisibility(NameOf(ApplicationContactConsent))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ApplicationContactConsent_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(ApplicationContactConsent))
            ' An empty user tooltip falls back to a fixed prompt; a Nothing result also compares
            ' equal to an empty string in Visual Basic, so it gets the same fallback.
            If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ApplicationContactConsent"
            Return UserDefinedToolTip
        End Get
    End Property

#End Region

#Region "ApplicationID"

    ''' <summary>
    ''' Reference to Application Contact
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblApplicationContactConsent", "ApplicationID")>
    Public Property ApplicationID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ApplicationID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Same capture, compare, flag and report sequence as the primary key setter, applied
            ' to the application reference.
            Dim Before As Guid = ItemModel.ApplicationID
            If ChangePropertyValue(ItemModel.ApplicationID, value, "ApplicationID") Then
                RaisePropertyChanged("ApplicationID")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ApplicationID", Before, True)
        End Set
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property ApplicationID_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc(NameOf(ApplicationID), Res) Then
                Return GetTextString("ApplicationID", "Application ID")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Description of Field/Property; MAXLEN:
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ApplicationID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApplicationID))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ApplicationID_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(ApplicationID))
            If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ApplicationID"
            Return UserDefinedToolTip
        End Get
    End Property

#End Region

#Region "ConsentQuestion"

    ''' <summary>
    ''' Reference to a consent question
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblApplicationContactConsent", "ConsentQuestion")>
    Public Property ConsentQuestion As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ConsentQuestion
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' Changing this key makes the cached item in ConsentQuestion_ConsentQuestionLK stale;
            ' that getter sees the ID mismatch on its next read and searches the list again.
            Dim Before As Guid = ItemModel.ConsentQuestion
            If ChangePropertyValue(ItemModel.ConsentQuestion, value, "ConsentQuestion") Then
                RaisePropertyChanged("ConsentQuestion")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ConsentQuestion", Before, True)
        End Set
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property ConsentQuestion_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc(NameOf(ConsentQuestion), Res) Then
                Return GetTextString("ConsentQuestion", "Consent Question")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Description of Field/Property; MAXLEN:
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ConsentQuestion))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ConsentQuestion_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(ConsentQuestion))
            If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ConsentQuestion"
            Return UserDefinedToolTip
        End Get
    End Property

#End Region

#Region "ConsentDate"

    ''' <summary>
    ''' Description of Field/Property; MAXLEN:
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property ConsentDate_Formatted As String
        Get
            Dim Res As String = ""
            If Not UserGetFormattedValue(NameOf(ConsentDate), Res) Then
                ' A user formatter wins; otherwise a set date becomes two-digit day, abbreviated
                ' month name from the current UI culture and two-digit year, and an empty date
                ' gives an empty string.
                If ConsentDate.HasValue Then Res = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate)
            End If
            Return Res
        End Get
    End Property


    ''' <summary>
    ''' Consent date
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblApplicationContactConsent", "ConsentDate")>
    Public Property ConsentDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode gets a fixed date so the formatted and visibility companions have
                ' something to render.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ConsentDate.HasValue Then
                        Return ItemModel.ConsentDate
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Date?)
            Dim Before As Date? = ItemModel.ConsentDate
            ' ConsentDate_Formatted is derived from this value, so both names are notified
            ' together when the date changes.
            If ChangePropertyValue(ItemModel.ConsentDate, value, "ConsentDate") Then
                RaisePropertyChanged("ConsentDate")
                RaisePropertyChanged("ConsentDate_Formatted")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ConsentDate", Before, True)
        End Set
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property ConsentDate_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc(NameOf(ConsentDate), Res) Then
                Return GetTextString("ConsentDate", "Consent Date")
            Else
                Return Res
            End If
        End Get
    End Property


    Public Property ConsentDate_IsChecked As Boolean
        Get
            ' The checkbox state is derived, not stored: it is checked exactly when a consent date
            ' is present.
            Return ConsentDate.HasValue
        End Get
        Set(value As Boolean)
            Dim Before As Boolean = ConsentDate.HasValue ' N.B. Need to get previously selected value, not True
            ' Unchecking clears the date and checking stamps today's date with the time part
            ' removed. Both go through the ConsentDate setter, which does the modification
            ' flagging, so this setter only adds its own notifications and report.
            If value = False Then
                ConsentDate = Nothing
            Else
                ConsentDate = Date.Now.Date
            End If
            RaisePropertyChanged(NameOf(ConsentDate_IsChecked))
            ' ConsentDate_Visible depends on whether a date exists in view mode, so it must be
            ' refreshed together with the checkbox.
            RaisePropertyChanged(NameOf(ConsentDate_Visible))
            PropertyModified("ConsentDate_IsChecked", Before, True)
        End Set
    End Property


    ReadOnly Property ConsentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Unlike most fields, an unset date is hidden in view mode, while any
                        ' other mode shows it so it can be entered; a read-only view of an item
                        ' with no consent date leaves the field out.
                        If Not ConsentDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ConsentDate_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(ConsentDate))
            If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ConsentDate"
            Return UserDefinedToolTip
        End Get
    End Property

#End Region

#Region "ConsentGiven"

    ''' <summary>
    ''' This is set to True when the consent has been given
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblApplicationContactConsent", "ConsentGiven")>
    Public Property ConsentGiven As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ConsentGiven
                Else
                    ' Nothing converts to False for a Boolean, so with no model loaded the consent
                    ' reads as not given.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Boolean)
            Dim Before As Boolean = ItemModel.ConsentGiven
            If ChangePropertyValue(ItemModel.ConsentGiven, value, "ConsentGiven") Then
                RaisePropertyChanged("ConsentGiven")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Me.Modified = True
            PropertyModified("ConsentGiven", Before, True)
        End Set
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    ReadOnly Property ConsentGiven_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc(NameOf(ConsentGiven), Res) Then
                Return GetTextString("ConsentGiven", "Consent Given")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Description of Field/Property; MAXLEN:
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentGiven_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ConsentGiven))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    Public ReadOnly Property ConsentGiven_ToolTip As String
        Get
            Dim UserDefinedToolTip As String = Me.UserDefinedToolTip(NameOf(ConsentGiven))
            If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ConsentGiven"
            Return UserDefinedToolTip
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Form Width and Std"

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user-defined width wins, otherwise 800: a user value of 950 gives 950,
            ' while 0 or -1 gives 800. UserGetFormWidth is called a second time to produce the
            ' returned value.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            Else
                Return 800
            End If
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' Same rule for height, defaulting to 300 when the user value is not positive.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                Return 300
            End If
        End Get
    End Property
#End Region

#Region "Standard Control properties"

    ''' <summary>
    ''' If the viewModel has a parentCollection and that collection has a Parent Collection then return that parent RecordCardViewModel
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' Both parent accessors forward through ParentCollection and yield Nothing for a
            ' standalone item, so callers must handle Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    ''' <summary>
    ''' If the ViewModel has a ParentCollection then return the ParentContainer of that sollection
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region "Server proxy"

    ''' <summary>
    ''' The ID is stored first because the parameterless overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Records the dependants mask, then returns an empty reply without contacting the server when
    ''' UpdateRequired reports nothing to refresh.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not UpdateRequired() Then
            Return New ServerReplyContext()
        End If

        ' Only a standalone item loads its own lookups; an item in a collection reads
        ' ConsentQuestionLK from the parent, so a list loaded here would never be returned by that
        ' getter.
        If ParentCollection Is Nothing Then
            Dim lc As ApplicationContactConsentViewModel = Me
            ' The getter's result is discarded; the awaited LoadLookups call is what fills the
            ' list and sets the flag.
            Dim a = lc.LookupsLoaded ' initiate lookups if not already started)
            lc.LookupsLoaded = Await LoadLookups()
            lc = Nothing
        End If
        ' BeforeGetItem runs before the proxy call and AfterGetItem only after a successful fetch
        ' and model assignment, so code in the latter can rely on ItemModel.
        BeforeGetItem()
        Dim Prox As New Tortenix.DataProxy.ApplicationContactConsentProxy()
        Dim Reply As ServerModelReplyContext(Of ApplicationContactConsentModel)
        Reply = Await Prox.GetApplicationContactConsentAsync(Me.ID, False)
        If Reply.Success Then
            ' A successful call that brings back no model is turned into a failure with a
            ' not-found error, leaving the current ItemModel untouched; a failed call likewise
            ' returns without changing it.
            If Reply.Model Is Nothing Then
                Reply.ResultInformation = ""
                Reply.Success = False
                Reply.ErrorContext = New ErrorContext($"ApplicationContactConsent with ID {Me.ID} not found")
                Return Reply.ToServerReplyContext()
            End If
            ItemModel = Reply.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name is the INotifyPropertyChanged signal that any property may
            ' have changed, so all labels and visibility bindings refresh at once.
            RaisePropertyChanged("") ' Triggers update of visibility and labels on any FieldNameEditor
            ' Because this comes last, any dirty flag raised while the model was assigned or
            ' during AfterGetItem is cleared.
            Me.Modified = False '  Need to set this as all refreshed
        End If
        Return Reply.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Each stage runs only if the one before succeeded: OKToSave, BeforeUpdateUserCode, the proxy
    ''' update, then AfterUpdateUserCode. The first failing reply is returned as is, and Modified is
    ''' cleared only when all four succeed, so a failing after-hook leaves the item dirty even
    ''' though the row was written.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim Reply = OKToSave()
        If Not Reply.Success Then Return Reply
        Reply = Await BeforeUpdateUserCode()
        If Reply.Success Then
            Dim Prox As New Tortenix.DataProxy.ApplicationContactConsentProxy()
            Reply = Await Prox.UpdateApplicationContactConsentAsync(ItemModel, False)
        Else
            Return Reply
        End If
        If Reply.Success Then
            Reply = Await AfterUpdateUserCode()
            If Reply.Success Then Me.Modified = False
        Else
            Return Reply
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' Runs at most once per object: the flag is set before the first await, so a second call made
    ''' while the request is in flight returns True at once, before the list is filled.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True
            Dim Prox As New Tortenix.DataProxy.ConsentQuestionProxy()
            Dim Reply As ServerLKModelListReplyContext(Of LKConsentQuestionModel)
            ' ConfigureAwait(False) lets the rest of this method resume on a thread-pool thread,
            ' so the list assignment and notifications below may happen off the UI thread.
            Reply = Await Prox.ConsentQuestionLookupAsync("", False).ConfigureAwait(False)
            Dim lst As New List(Of LKConsentQuestionViewModel)
            If Reply.Success Then
                For Each m In Reply.ModelList
                    ' Each lookup model is wrapped in its own LKConsentQuestionViewModel, kept in
                    ' the order the server returned.
                    Dim vm As New LKConsentQuestionViewModel()
                    vm.LKConsentQuestionModel = m
                    lst.Add(vm)
                Next
                ConsentQuestionLK = lst
            Else
                ' On failure an empty list is stored so readers see no choices rather than
                ' Nothing; the method still returns True.
                ConsentQuestionLK = New List(Of LKConsentQuestionViewModel)
            End If
            ' The dependent display properties are notified so combo boxes and the display name
            ' re-read the new list.
            RaisePropertyChanged("AvailableConsentQuestionLK")
            RaisePropertyChanged("ConsentQuestion_DisplayName")
            RaisePropertyChanged("ConsentQuestion_DisplayName")
        End If
        Return True
    End Function

#End Region

#Region "LookupLists"

#Region "ConsentQuestionLK (BaseModel.LKConsentQuestion)"

    ''' <summary>
    ''' Local list, used only when there is no parent collection; a parent's list takes precedence
    ''' in the getter.
    ''' </summary>
    Private m_ConsentQuestionLK As List(Of LKConsentQuestionViewModel)
    ''' <summary>
    ''' Linked model for ConsentQuestion
    ''' </summary>
    Public Property ConsentQuestionLK() As List(Of LKConsentQuestionViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.ConsentQuestionLK
            Else
                Return m_ConsentQuestionLK
            End If
        End Get
        Set(value As List(Of LKConsentQuestionViewModel))
            ' The setter always writes the local field, even when a parent exists, and notifies
            ' ConsentQuestion so bindings tied to the selected question refresh.
            If ChangePropertyValue(m_ConsentQuestionLK, value) Then
                RaisePropertyChanged(NameOf(ConsentQuestion))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used to populate any Combo box
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AvailableConsentQuestionLK As List(Of LKConsentQuestionViewModel)
        Get
            ' A list supplied through GetAvailableLK is returned as a copy with no further
            ' filtering; otherwise archived questions are removed, so a list of three with one
            ' archived yields two. Nothing is returned when no list exists.
            Dim lst = Me.GetAvailableLK(Of LKConsentQuestionViewModel)
            If lst IsNot Nothing Then Return lst.ToList ' We return the LKList sent form the module as it will be filtered.
            If ConsentQuestionLK IsNot Nothing Then
                Return ConsentQuestionLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cache of the lookup item matching ConsentQuestion; it is compared by ID on each read, so a
    ''' key change forces a fresh search.
    ''' </summary>
    Private m_ConsentQuestion_ConsentQuestionLK As LKConsentQuestionViewModel
    ''' <summary>
    ''' Hook property to return the Linked Model
    ''' If ConsentQuestionLK list is assigned from the parent collection then use that, otherwise use local table
    ''' </summary>
    Public Property ConsentQuestion_ConsentQuestionLK() As LKConsentQuestionViewModel
        Get
            ' Check if we have a parent collection and it is of the correct type.
            ' Then use its RecordCardModel Linked model if it is of the correct type. 
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(ConsentQuestionViewModel) Then
                ' When the parent record card is exactly a ConsentQuestionViewModel (a derived
                ' type fails the GetType comparison), its own lookup item is returned without
                ' consulting ConsentQuestion or the cache.
                Return CType(ParentCollection.ParentRecordCardViewModel, ConsentQuestionViewModel).LKConsentQuestionViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ConsentQuestionLK Is Nothing Then ' otherwise attempt to return the Lk list from the parent collection
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ConsentQuestionLK Is Nothing Then
                Return Nothing
            End If
            ' Check that we have a value for the Lk Foreign Key.
            ' then attempt to find the ID in the assigned list collection, either from the parentcollections list or the local list.
            If m_ConsentQuestion_ConsentQuestionLK Is Nothing OrElse m_ConsentQuestion_ConsentQuestionLK.ID <> ConsentQuestion Then
                m_ConsentQuestion_ConsentQuestionLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each LK In ParentCollection.ConsentQuestionLK
                        If LK.ID = ConsentQuestion Then
                            m_ConsentQuestion_ConsentQuestionLK = LK
                            Exit For
                        End If
                    Next
                Else
                    For Each LK In ConsentQuestionLK
                        If LK.ID = ConsentQuestion Then
                            m_ConsentQuestion_ConsentQuestionLK = LK
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_ConsentQuestion_ConsentQuestionLK
        End Get
        Set(value As LKConsentQuestionViewModel)
            ' Assigning Nothing only clears the cache and leaves ConsentQuestion unchanged, so the
            ' next read finds the same item again.
            m_ConsentQuestion_ConsentQuestionLK = value
            If m_ConsentQuestion_ConsentQuestionLK IsNot Nothing Then
                ' Only a different ID writes the key. The ConsentQuestion setter already flags the
                ' model, this item and an attached parent; the lines below then flag the parent or
                ' this item once more.
                If ConsentQuestion <> m_ConsentQuestion_ConsentQuestionLK.ID Then
                    ConsentQuestion = m_ConsentQuestion_ConsentQuestionLK.ID
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display Name
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Every ConsentQuestion_ property below reads through this resolver, so they all
            ' return Nothing, or the type's default, when no lookup item matches.
            Dim ND = ConsentQuestion_ConsentQuestionLK
            If ND Is Nothing Then Return Nothing
            Return ND.DisplayName
        End Get
    End Property

#Region "ConsentQuestionLK > tblConsentQuestion"
#Region "ConsentQuestionDsc"
    ''' <summary>
    ''' A short explanation or review of the contact
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "ConsentQuestionDsc", MaxLength:=100)>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ConsentQuestionDsc Value)"
            Dim ND = ConsentQuestion_ConsentQuestionLK
            If ND Is Nothing Then Return Nothing
            Return ND.ConsentQuestionDsc
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionDsc_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionDsc", Res) Then
                Return GetTextString("ConsentQuestionDsc", "Consent Question")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Consent question
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In view mode empty text hides the field; Nothing also compares equal to
                        ' an empty string here, so an unresolved question hides it too.
                        If ConsentQuestion_ConsentQuestionDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ConsentQuestionPositive"
    ''' <summary>
    ''' Used to show if the consent is agreed to
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "ConsentQuestionPositive", MaxLength:=500)>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionPositive As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ConsentQuestionPositive Value)"
            Dim ND = ConsentQuestion_ConsentQuestionLK
            If ND Is Nothing Then Return Nothing
            Return ND.ConsentQuestionPositive
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionPositive_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionPositive", Res) Then
                Return GetTextString("ConsentQuestionPositive", "Consent Question Positive")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Used to show if the consent is agreed to
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionPositive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionPositive")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ConsentQuestion_ConsentQuestionPositive = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ConsentQuestionNegative"
    ''' <summary>
    ''' Used to show if the consent is not agreed to
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "ConsentQuestionNegative", MaxLength:=500)>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionNegative As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ConsentQuestionNegative Value)"
            Dim ND = ConsentQuestion_ConsentQuestionLK
            If ND Is Nothing Then Return Nothing
            Return ND.ConsentQuestionNegative
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionNegative_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionNegative", Res) Then
                Return GetTextString("ConsentQuestionNegative", "Consent Question Negative")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Used to show if the consent is not agreed to
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionNegative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionNegative")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ConsentQuestion_ConsentQuestionNegative = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ConsentQuestionAdditionalText"
    ''' <summary>
    ''' This will be shown as additional text beneath the consent question and could be on the back of the form.
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "ConsentQuestionAdditionalText", MaxLength:=1000)>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionAdditionalText As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ConsentQuestionAdditionalText Value)"
            Dim ND = ConsentQuestion_ConsentQuestionLK
            If ND Is Nothing Then Return Nothing
            Return ND.ConsentQuestionAdditionalText
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionAdditionalText_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionAdditionalText", Res) Then
                Return GetTextString("ConsentQuestionAdditionalText", "Consent Question Additional Text")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' This will be shown as additional text beneath the consent question and could be on the back of the form.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ConsentQuestionAdditionalText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionAdditionalText")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If ConsentQuestion_ConsentQuestionAdditionalText = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ContactCategory"
    ''' <summary>
    ''' This will restrict the type of contact the question can be asked.
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "ContactCategory")>
    Public ReadOnly Property ConsentQuestion_ContactCategory As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim ND = ConsentQuestion_ConsentQuestionLK
            ' Returning Nothing from an Integer property yields 0, which the visibility check
            ' below treats as having no category.
            If ND Is Nothing Then Return Nothing
            Return ND.ContactCategory
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ContactCategory_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_ContactCategory", Res) Then
                Return GetTextString("ContactCategory", "Contact Category")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' This will restrict the type of contact the question can be asked.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Zero hides the field in view mode, covering both an unresolved question
                        ' and a stored 0.
                        If ConsentQuestion_ContactCategory = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "MinorOrAdult"
    ''' <summary>
    ''' Set to 0 for both minor and adult and 1 for minor only, 2 for adult only.
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "MinorOrAdult")>
    Public ReadOnly Property ConsentQuestion_MinorOrAdult As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 0
            Dim ND = ConsentQuestion_ConsentQuestionLK
            ' An unresolved question gives 0 here, which the formatter below reports as Both.
            If ND Is Nothing Then Return Nothing
            Return ND.MinorOrAdult
        End Get
    End Property

#Region "Formatted Combobox"
    ''' <summary>
    ''' Actual Saved string for MinorOrAdult
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_MinorOrAdult_Formatted As String
        Get
            Dim Res As String = ""
            If Not UserGetFormattedValue("ConsentQuestion_MinorOrAdult", Res) Then
                ' Maps the stored code to text: 0 gives Both, 1 Minor, 2 Adult, and any other
                ' value, such as 5, an empty string. A user formatter that reports success
                ' replaces this mapping.
                Select Case ConsentQuestion_MinorOrAdult
                    Case 0
                        Res = "Both"
                    Case 1
                        Res = "Minor"
                    Case 2
                        Res = "Adult"
                    Case Else
                        Res = ""
                End Select
            End If
            Return Res
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_MinorOrAdult_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_MinorOrAdult", Res) Then
                Return GetTextString("MinorOrAdult", "Minor Or Adult")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Set to 0 for both minor and adult and 1 for minor only, 2 for adult only.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_MinorOrAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_MinorOrAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ValidMonths"
    ''' <summary>
    ''' 1 means answer for this year only, 12 or more shows that the response is valid. 
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "ValidMonths")>
    Public ReadOnly Property ConsentQuestion_ValidMonths As Byte
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim ND = ConsentQuestion_ConsentQuestionLK
            ' Nothing becomes 0 for a Byte when no question is resolved.
            If ND Is Nothing Then Return Nothing
            Return ND.ValidMonths
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ValidMonths_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_ValidMonths", Res) Then
                Return GetTextString("ValidMonths", "Valid Months")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' 1 means answer for this year only, 12 or more shows that the response is valid. 
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_ValidMonths_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_ValidMonths")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "OrderBy"
    ''' <summary>
    ''' Used to sort the order of questions
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "OrderBy")>
    Public ReadOnly Property ConsentQuestion_OrderBy As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            Dim ND = ConsentQuestion_ConsentQuestionLK
            If ND Is Nothing Then Return Nothing
            Return ND.OrderBy
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_OrderBy_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_OrderBy", Res) Then
                Return GetTextString("OrderBy", "Order By")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Used to sort the order of questions
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_OrderBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_OrderBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In view mode an order of 0, including the value read when no question is
                        ' resolved, hides the field.
                        If ConsentQuestion_OrderBy = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Archive"
    ''' <summary>
    ''' Set to True if record is archived
    ''' </summary>
    ''' <returns></returns>
    <VSEditor("tblConsentQuestion", "Archive")>
    Public ReadOnly Property ConsentQuestion_Archive As Boolean
        Get
            ' Nothing becomes False for a Boolean, both in design mode and when no question is
            ' resolved.
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim ND = ConsentQuestion_ConsentQuestionLK
            If ND Is Nothing Then Return Nothing
            Return ND.Archive
        End Get
    End Property


    ''' <summary>
    ''' Label Text
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_Archive_Label As String
        Get
            Dim Res As String = ""
            If Not UserGetLabelDsc("ConsentQuestion_Archive", Res) Then
                Return GetTextString("Archive", "Archive")
            Else
                Return Res
            End If
        End Get
    End Property


    ''' <summary>
    ''' Set to True if record is archived
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ConsentQuestion_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsentQuestion_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisHide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisForce : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

#End Region

#End Region

#Region "Shared"
    ''' <summary>
    ''' An inert ViewModel for any record in ApplicationContactConsent table
    ''' </summary>
    ''' <returns>A ApplicationContactConsentViewModel filled with an empty model</returns>
    Public Shared ReadOnly Property ApplicationContactConsentViewModel_DesignMode As ApplicationContactConsentViewModel
        Get
            ' Each read builds a new object around a new, empty parent collection, which it joins
            ' as an attached member; the empty model is set through ItemModelBase so that
            ' ItemModel is not Nothing.
            Dim vm = New ApplicationContactConsentViewModel(New ApplicationContactConsentViewModelCollection, True)
            Dim m = New ApplicationContactConsentModel()
            vm.ItemModelBase = m
            Return vm
        End Get
    End Property

#End Region
End Class
