' Presents one consent row, which links a contact to a consent question, as a bindable editor item
' that usually lives inside a ContactConsentViewModelCollection. The editable Guid, date and
' Boolean fields read through ItemModel and fall back to the lookup view model created by
' InitLookupViewModel. When written, they flag the model and the item as modified, and also the
' parent collection when the item is attached. Read-only ContactID_* and ConsentQuestion_*
' properties project columns of the related contact and question through two cached lookups: the
' contact is fetched in the background for each ContactID, and the question is found in a list
' that comes from the parent collection or from LoadLookups. GetItem loads the model from the
' server, and Save runs checks, hooks and the update before pushing a sync record. Each field also
' has label, visibility and tooltip companions, and user overrides are tried before built-in
' defaults for each of them.
Imports System.Collections.ObjectModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

#Region "ContactConsentViewModel"
''' <summary>
''' Holds no row data of its own beyond the parent link and two lookup caches. Field values live in
''' the model behind ItemModel, or in the lookup view model when no model is loaded.
''' </summary>
Public Class ContactConsentViewModel
  Inherits ListModifyItemBaseViewModel
 
#Region "Fields"
 
 
  ''' <summary>
  ''' Back-reference to the owning collection, or Nothing for a standalone item. Whether it is set
  ''' decides where the question list is read from, whether modified flags bubble up, and what the
  ''' two parent accessors return.
  ''' </summary>
  Dim m_ParentCollection As ContactConsentViewModelCollection
#End Region
 
#Region "public preoperties"
 
  ''' <summary>
  ''' Wraps the parent link so that assigning a collection also hands it to the base class as
  ''' ParentListCollection.
  ''' </summary>
  Public Property ParentCollection() As ContactConsentViewModelCollection
    Get
      Return m_ParentCollection
    End Get
    Set(ByVal value As ContactConsentViewModelCollection)
      ' The base ParentListCollection is updated only when ChangePropertyValue reports a change.
      ' Assigning the same collection a second time therefore leaves both links and the
      ' notification untouched.
      If ChangePropertyValue(Of ContactConsentViewModelCollection)(m_ParentCollection, value) Then
        RaisePropertyChanged("ParentCollection")
        ParentListCollection = value
      End If
    End Set
  End Property
#End Region
  ''' <summary>
  ''' Typed view of the base ItemModelBase. Shadows hides the base member by name, so code holding a
  ''' base-typed reference reaches the base property, not this one. Every editable field below reads
  ''' and writes through this property.
  ''' </summary>
  Public Shadows Property ItemModel() As ContactConsentModel
    Get
      Return MyBase.ItemModelBase
    End Get
    Set(ByVal value As ContactConsentModel)
      ' Assigns straight to ItemModelBase and raises no field notifications itself. GetItem raises
      ' a blanket notification after it assigns a freshly loaded model.
      MyBase.ItemModelBase = value
    End Set
  End Property
  <VSEditor("tblContactConsent", "ContactConsent")> _
  Public Property ContactConsent() As Guid
    Get
      ' Source precedence: design mode returns a fixed Guid without touching any model. Otherwise
      ' the loaded ItemModel wins, and only when there is none is the lookup view model read under
      ' the key ID. With neither source available, result keeps the Guid default.
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.ContactConsent
      ElseIf LKContactConsentViewModel IsNot Nothing Then
        result = LKContactConsentViewModel.GetValue(Of Guid)("ID")
      End If
      Return result
    End Get
    Set(ByVal value As Guid)
      ' orig is captured before the write so that PropertyModified can report the old value
      ' afterwards. This setter dereferences ItemModel directly, so it needs a loaded model; the
      ' getter's lookup fallback has no counterpart here.
      Dim orig = ItemModel.ContactConsent
      ' A notification is raised only when ChangePropertyValue returns True. The lines after the
      ' If run on every assignment, so writing the current value again still marks the model, the
      ' item and an attached collection as modified.
      If ChangePropertyValue(Of Guid)(ItemModel.ContactConsent, value, "ContactConsent") Then
        RaisePropertyChanged("ContactConsent")
      End If
      ItemModel.MarkAsModified()
      ' Attached items pass the modified state on to ParentCollection, the collection the
      ' constructor added them to. A detached item only flags itself on the next line.
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of Guid)("ContactConsent", orig, True)
    End Set
  End Property
  ReadOnly Property ContactConsent_Label As String
    Get
      Dim labelText = ""
      ' UserGetLabelDsc returns the caption through its ByRef argument, and returns True when a
      ' user override exists. Only when it returns False is the text resource looked up, with the
      ' English caption as the default.
      If Not UserGetLabelDsc("ContactConsent", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ContactConsent", "Contact Consent")
      End If
      Return labelText
    End Get
  End Property

  ReadOnly Property ContactConsent_Visible As Boolean
    Get
      ' The user code check decides visibility: Hidden gives False and Visible gives True. Any
      ' value not listed here falls through to the False at the end of the getter.
      Select Case UserCodeCheckVisibility("ContactConsent")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        ' For this non-nullable Guid, both VisibleNotNull paths return True, so the field shows in
        ' list and detail views alike. Compare ConsentDate_Visible, where list mode hides an empty
        ' value.
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ContactConsent_ToolTip As String
    Get
      Dim ToolTipText = UserDefinedToolTip("ContactConsent")
      ' In Visual Basic a Nothing string compares equal to "", so a missing override and an empty
      ' override both fall back to the fixed prompt.
      If ToolTipText = "" Then ToolTipText = "Enter ContactConsent"
      Return ToolTipText
    End Get
  End Property
 
 
 
  <VSEditor("tblContactConsent", "ContactID")> _
  Public Property ContactID() As Guid
    Get
      ' Same precedence as ContactConsent, except that the lookup view model is read under the key
      ' ContactID.
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.ContactID
      ElseIf LKContactConsentViewModel IsNot Nothing Then
        result = LKContactConsentViewModel.GetValue(Of Guid)("ContactID")
      End If
      Return result
    End Get
    Set(ByVal value As Guid)
      ' Writing ContactID does not clear m_ContactID_ContactLK. The next read of
      ' ContactID_ContactLK sees that the cached ID no longer matches and starts a reload.
      Dim orig = ItemModel.ContactID
      If ChangePropertyValue(Of Guid)(ItemModel.ContactID, value, "ContactID") Then
        RaisePropertyChanged("ContactID")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of Guid)("ContactID", orig, True)
    End Set
  End Property
  ReadOnly Property ContactID_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ContactID", "Contact ID")
      End If
      Return labelText
    End Get
  End Property

  ReadOnly Property ContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        ' As with ContactConsent, VisibleNotNull returns True in every view mode for this Guid, so
        ' the list view never hides it for being empty.
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ContactID_ToolTip As String
    Get
      Dim ToolTipText = UserDefinedToolTip("ContactID")
      If ToolTipText = "" Then ToolTipText = "Enter ContactID"
      Return ToolTipText
    End Get
  End Property
 
 
 
  <VSEditor("tblContactConsent", "ConsentQuestion")> _
  Public Property ConsentQuestion() As Guid
    Get
      ' Same three-way precedence again; the lookup view model is read under the column name
      ' ConsentQuestion.
      Dim result As Guid
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf Me.ItemModel IsNot Nothing Then
        result = Me.ItemModel.ConsentQuestion
      ElseIf LKContactConsentViewModel IsNot Nothing Then
        result = LKContactConsentViewModel.GetValue(Of Guid)("ConsentQuestion")
      End If
      Return result
    End Get
    Set(ByVal value As Guid)
      ' Changing the question id leaves m_ConsentQuestion_ConsentQuestionLK pointing at the old
      ' entry. It is replaced on the next read of ConsentQuestion_ConsentQuestionLK, which rescans
      ' the list when the IDs differ.
      Dim orig = ItemModel.ConsentQuestion
      If ChangePropertyValue(Of Guid)(ItemModel.ConsentQuestion, value, "ConsentQuestion") Then
        RaisePropertyChanged("ConsentQuestion")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of Guid)("ConsentQuestion", orig, True)
    End Set
  End Property
  ReadOnly Property ConsentQuestion_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ConsentQuestion", "Consent Question")
      End If
      Return labelText
    End Get
  End Property

  ReadOnly Property ConsentQuestion_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ConsentQuestion_ToolTip As String
    Get
      Dim ToolTipText = UserDefinedToolTip("ConsentQuestion")
      If ToolTipText = "" Then ToolTipText = "Enter ConsentQuestion"
      Return ToolTipText
    End Get
  End Property
 
 
 
  ReadOnly Property ConsentDate_Formatted As String
    Get
      ' UserGetFormattedValue may supply the whole text. Otherwise an unset date gives an empty
      ' string. A set date is written as a two-digit day, the abbreviated month name in the
      ' current UI culture and a two-digit year, joined by hyphens.
      Dim result As String = ""
      If Not UserGetFormattedValue("ConsentDate", result) Then
        If Me.ConsentDate IsNot Nothing Then result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ConsentDate)
      End If
      Return result
    End Get
  End Property
  <VSEditor("tblContactConsent", "ConsentDate")> _
  Public Property ConsentDate() As DateTime?
    Get
      Dim result As DateTime?
      If Bootstrapper.isDesignMode Then
        Return CDate("01-Jan-2000")
      ElseIf Me.ItemModel IsNot Nothing Then
        ' An empty model date returns Nothing at once instead of falling through to the lookup
        ' view model. A loaded row with no date therefore always reads as unset.
        If Me.ItemModel.ConsentDate IsNot Nothing Then
          result = Me.ItemModel.ConsentDate
        Else
          Return Nothing
        End If
      ElseIf LKContactConsentViewModel IsNot Nothing Then
        result = LKContactConsentViewModel.GetValue(Of DateTime?)("ConsentDate")
      End If
      Return result
    End Get
    Set(ByVal value As DateTime?)
      Dim orig = ItemModel.ConsentDate
      ' ConsentDate_Formatted is notified along with the field because its text is derived from
      ' this value. ConsentDate_IsChecked and ConsentDate_Visible are notified only by the
      ' IsChecked setter.
      If ChangePropertyValue(Of DateTime?)(ItemModel.ConsentDate, value, "ConsentDate") Then
        RaisePropertyChanged("ConsentDate")
        RaisePropertyChanged("ConsentDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of DateTime?)("ConsentDate", orig, True)
    End Set
  End Property
  ReadOnly Property ConsentDate_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentDate", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ConsentDate", "Consent Date")
      End If
      Return labelText
    End Get
  End Property

  ''' <summary>
  ''' Check-box projection of ConsentDate: checked means that a date is present.
  ''' </summary>
  Public Property ConsentDate_IsChecked As Boolean
    Get
      Return Me.ConsentDate IsNot Nothing
    End Get
    Set(ByVal Value As Boolean)
      ' orig records whether a date existed before this write, so that PropertyModified reports
      ' the old checked state.
      Dim orig As Boolean = Me.ConsentDate IsNot Nothing
      ' Unchecking clears the date. Checking stores today's date with the time part removed, even
      ' when a date is already set, so re-checking replaces an earlier date. Both paths go through
      ' the ConsentDate setter, which applies all of its modified flags.
      If Value = False Then
        Me.ConsentDate = Nothing
      Else
        Me.ConsentDate = Date.Now.Date
      End If

      ' IsChecked and Visible are notified unconditionally because the ConsentDate setter only
      ' notifies ConsentDate and ConsentDate_Formatted.
      RaisePropertyChanged("ConsentDate_IsChecked")
      RaisePropertyChanged("ConsentDate_Visible")
      PropertyModified(Of Boolean)("ConsentDate_IsChecked", orig, True)
    End Set
  End Property

  ReadOnly Property ConsentDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Only in list view does VisibleNotNull depend on the value: an unset date hides the
            ' column there. In every other view mode the field shows even when it is empty.
            If ConsentDate Is Nothing Then

              Return False

            Else

              Return True

            End If
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ConsentDate_ToolTip As String
    Get
      Dim ToolTipText = UserDefinedToolTip("ConsentDate")
      If ToolTipText = "" Then ToolTipText = "Enter ConsentDate"
      Return ToolTipText
    End Get
  End Property
 
 
 
  <VSEditor("tblContactConsent", "ConsentGiven")> _
  Public Property ConsentGiven() As Boolean
    Get
      ' For this Boolean, design mode and the two data sources are tried in the same order as for
      ' the Guid fields.
      If Bootstrapper.isDesignMode Then
        Return False
      ElseIf Me.ItemModel IsNot Nothing Then
        Return Me.ItemModel.ConsentGiven
      ElseIf LKContactConsentViewModel IsNot Nothing Then
        Return LKContactConsentViewModel.GetValue(Of Boolean)("ConsentGiven")
      End If
      ' Reached only when neither ItemModel nor the lookup view model exists. Visual Basic
      ' converts Nothing to False for a Boolean return.
      Return Nothing
    End Get
    Set(ByVal value As Boolean)
      ' The setter follows the same pattern as the other fields. ConsentGiven_YesNo and
      ' ConsentGiven_Reply derive from this value but are not notified here.
      Dim orig = ItemModel.ConsentGiven
      If ChangePropertyValue(Of Boolean)(ItemModel.ConsentGiven, value, "ConsentGiven") Then
        RaisePropertyChanged("ConsentGiven")
      End If
      ItemModel.MarkAsModified()
      If Attached Then
        ParentCollection.Modified = True
      End If
      Modified = True
      PropertyModified(Of Boolean)("ConsentGiven", orig, True)
    End Set
  End Property
  ReadOnly Property ConsentGiven_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentGiven", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ConsentGiven", "Consent Given")
      End If
      Return labelText
    End Get
  End Property

  ReadOnly Property ConsentGiven_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentGiven")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

  Public ReadOnly Property ConsentGiven_ToolTip As String
    Get
      Dim ToolTipText = UserDefinedToolTip("ConsentGiven")
      If ToolTipText = "" Then ToolTipText = "Enter ConsentGiven"
      Return ToolTipText
    End Get
  End Property

 
  ''' <summary>
  ''' Form sizes come from the user getter when it returns a positive value; otherwise the built-in
  ''' size is used.
  ''' </summary>
  Public ReadOnly Property FormWidth() As Integer
    Get
      ' A positive user width wins, while zero or a negative value falls back: UserGetFormWidth
      ' returning 0 gives 800. The user getter is called twice when its value is positive.
      If Me.UserGetFormWidth > 0 Then Return Me.UserGetFormWidth
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight() As Integer
    Get
      ' Same rule for height: a user value of -1 gives 350, and a user value of 500 gives 500.
      If Me.UserGetFormHeight > 0 Then Return Me.UserGetFormHeight
      Return 350
    End Get
  End Property

#Region "Properties"
  Private Property vmLK As ObservableCollection(Of ILKContactConsentViewModel)

  Public ReadOnly Property LKContactConsentViewModel() As LKContactConsentViewModel
    Get
      ' DirectCast passes Nothing through as Nothing, but throws InvalidCastException if
      ' LKViewModel holds another type. InitLookupViewModel assigns the matching type.
      Return DirectCast(Me.LKViewModel, LKContactConsentViewModel)
    End Get
  End Property

  ''' <summary>
  ''' Both parent accessors return Nothing for a standalone item instead of failing, and otherwise
  ''' forward to the collection's own properties.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region
 
#Region "Constructor"

  ''' <summary>
  ''' Order matters. ParentCollection is assigned first because the add below goes through
  ''' Me.ParentCollection. The item joins vmList before ViewModelInitialisation runs, so list
  ''' observers can see it before SelectedTabIndex and ItemTypeDsc are set.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ContactConsentViewModelCollection, ByVal Attach As Boolean)
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    ' Attaching needs a non-null collection. A detached item is not added to vmList, and its
    ' setters mark only the item as modified.
    If Attach Then Me.ParentCollection.vmList.Add(Me)
    ViewModelInitialisation()
  End Sub
#End Region

  Private Sub ViewModelInitialisation()
    ' Resets the first tab and sets the item type caption. The menu toolbar is built only outside
    ' design mode.
    Me.SelectedTabIndex = 0
    Me.ItemTypeDsc = "ContactConsents"
    If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Empty override: GetItem still calls it after setting ItemModel, but for this type the call
  ''' does nothing.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  Protected Overrides Sub InitLookupViewModel()
    ' The lookup view model starts with a fresh, empty LK model. The field getters read it only
    ' when ItemModel is Nothing.
    LKViewModel = New LKContactConsentViewModel() With {.LKContactConsentModel = New LKContactConsentModel}
  End Sub

#Region "Lookups"
#Region "Lookup Lists"
#Region "ConsentQuestionLK As List(Of LKConsentQuestionViewModel)"
  ''' <summary>
  ''' Own copy of the question list, used only while the item has no parent collection.
  ''' </summary>
  Private m_ConsentQuestionLK As List(Of LKConsentQuestionViewModel)

  ''' <summary>
  ''' lk Source Tables: tblConsentQuestion
  ''' </summary>
  Public Property ConsentQuestionLK As List(Of LKConsentQuestionViewModel)
    Get
      ' An item in a collection always reads the collection's list, so rows share one question
      ' list instead of each loading their own. Only a standalone item reads m_ConsentQuestionLK.
      If Me.ParentCollection Is Nothing = False Then
        Return Me.ParentCollection.ConsentQuestionLK
      End If
      Return m_ConsentQuestionLK
    End Get
    Set(ByVal value As List(Of LKConsentQuestionViewModel))
      ' Writes only the local field, which the getter ignores while ParentCollection is set. When
      ' the list changes it raises a notification named ConsentQuestion.
      If ChangePropertyValue(m_ConsentQuestionLK, value) Then
        RaisePropertyChanged("ConsentQuestion")
      End If
    End Set
  End Property
  ''' <summary>
  ''' lk Source Tables: tblConsentQuestion
  ''' </summary>
  Public ReadOnly Property AvailableConsentQuestionLK As List(Of LKConsentQuestionViewModel)
    Get
      ' A result from the base GetAvailableLK takes precedence and is copied into a new list.
      ' Otherwise archived questions are filtered out: five questions with two archived give
      ' three. With no list at all the result is Nothing, not an empty list.
      Dim lk = GetAvailableLK(Of LKConsentQuestionViewModel)()
      If lk IsNot Nothing Then Return lk.ToList
      If Me.ConsentQuestionLK Is Nothing = False Then
        Return Me.ConsentQuestionLK.Where(Function(x) x.Archive = False).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region

#End Region
#Region "ReadOnly Lookup Sytem misc lookup fields"

  ''' <summary>
  ''' Cache of the contact lookup for the current ContactID. EnsureContactID_ContactLKLoaded fills
  ''' it asynchronously, and the setter can also assign it directly.
  ''' </summary>
  Dim m_ContactID_ContactLK As LKContactViewModel
  Property ContactID_ContactLK As LKContactViewModel
    Get
      ' Comparing a Guid with Nothing tests against the Guid default. An unset ContactID therefore
      ' starts no load, and the getter just returns whatever is cached.
      If ContactID <> Nothing Then
        If m_ContactID_ContactLK Is Nothing OrElse m_ContactID_ContactLK.ID <> ContactID Then
          ' The load is started on the thread pool and not awaited. This read returns the current
          ' cache at once, which may be Nothing or the entry of a previous contact. The loader
          ' raises ContactID_ContactLK and ContactID_DisplayName when it finishes, so bindings
          ' read again. Each read during the gap can queue another load, and each of those loads
          ' checks the cache again before fetching.
          Task.Run(Function() EnsureContactID_ContactLKLoaded())
        End If
      End If
      Return m_ContactID_ContactLK
    End Get
    Set(value As LKContactViewModel)
      ' Assigning a lookup copies its ID into ContactID when the two differ, which runs the full
      ' ContactID setter. Assigning Nothing only clears the cache, so the next read reloads the
      ' contact from ContactID.
      m_ContactID_ContactLK = value
      If m_ContactID_ContactLK IsNot Nothing Then
        If ContactID <> m_ContactID_ContactLK.ID Then
          ContactID = m_ContactID_ContactLK.ID
          If Attached Then
            ParentCollection.Modified = True
          Else
            Modified = True
          End If
        End If
      End If
    End Set
  End Property

  ReadOnly Property ContactID_DisplayName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
      ' Every ContactID_* projection below reads ContactID_ContactLK, so any of them can start the
      ' background contact load. Until that load completes they return Nothing or their type's
      ' default.
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.DisplayName
    End Get
  End Property

#Region "ContactName"

  ''' <summary>
  ''' VSEditor maps this to the ContactName column of tblContact with MaxLength 100. The getter does
  ''' not enforce the length; it only reads the lookup.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
  ReadOnly Property ContactID_ContactName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(ContactName Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.ContactName
    End Get
  End Property

  ReadOnly Property ContactID_ContactName_Label As String
    Get
      Dim labelText = ""
      ' The override is looked up under the prefixed name ContactID_ContactName, while the text
      ' resource fallback uses the bare column name ContactName. The other projected labels follow
      ' the same split.
      If Not UserGetLabelDsc("ContactID_ContactName", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' In list view VisibleNotNull hides the column when the name is empty. Because a
            ' Nothing string equals "" in Visual Basic, a contact that is not loaded yet hides it
            ' as well.
            If ContactID_ContactName = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property
#End Region

#Region "Individual"

  ''' <summary>
  ''' Boolean projection: design mode returns False.
  ''' </summary>
  <VSEditor("tblContact", "Individual")> _
  ReadOnly Property ContactID_Individual As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      ' With no contact loaded this reads as False, the same as for a contact whose flag is off.
      If LKContactViewModel Is Nothing Then Return False
      Return LKContactViewModel.Individual
    End Get
  End Property

  ReadOnly Property ContactID_Individual_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Individual", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Individual", "Individual")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          ' For this Boolean projection VisibleNotNull never hides the field, whatever the view
          ' mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Title"

  ''' <summary>
  ''' VSEditor gives Title a MaxLength of 10. In design mode the getter returns a literal caption
  ''' instead of a lookup value, as all the string projections do.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)> _
  ReadOnly Property ContactID_Title As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Title Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Title
    End Get
  End Property

  ReadOnly Property ContactID_Title_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Title", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' An empty or not-yet-loaded title hides the column in list view.
            If ContactID_Title = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "FirstName"

  ''' <summary>
  ''' FirstName projection, MaxLength 30 in VSEditor. It returns Nothing while no contact is cached.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
  ReadOnly Property ContactID_FirstName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(FirstName Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.FirstName
    End Get
  End Property

  ReadOnly Property ContactID_FirstName_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_FirstName", labelText) Then
        labelText = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_FirstName = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "MiddleName"

  ''' <summary>
  ''' MiddleName projection, MaxLength 30. It uses the same lookup read and the same Nothing result
  ''' when nothing is cached.
  ''' </summary>
  <VSEditor("tblContact", "MiddleName", MaxLength:=30)> _
  ReadOnly Property ContactID_MiddleName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(MiddleName Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.MiddleName
    End Get
  End Property

  ReadOnly Property ContactID_MiddleName_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_MiddleName", labelText) Then
        labelText = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_MiddleName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_MiddleName = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "LastName"

  ''' <summary>
  ''' LastName projection, MaxLength 30.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)> _
  ReadOnly Property ContactID_LastName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(LastName Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.LastName
    End Get
  End Property

  ReadOnly Property ContactID_LastName_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_LastName", labelText) Then
        labelText = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_LastName = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "KnownAs"

  ''' <summary>
  ''' KnownAs projection, MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact", "KnownAs", MaxLength:=100)> _
  ReadOnly Property ContactID_KnownAs As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(KnownAs Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.KnownAs
    End Get
  End Property

  ReadOnly Property ContactID_KnownAs_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_KnownAs", labelText) Then
        ' The text resource key is KnownAs with the default caption Known As. The override key
        ' keeps the ContactID_ prefix.
        labelText = EnsembleViewModel.GetTextString("KnownAs", "Known As")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_KnownAs")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_KnownAs = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Email"

  ''' <summary>
  ''' Email projection, MaxLength 100. The value is read as stored in the lookup, without
  ''' validation.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)> _
  ReadOnly Property ContactID_Email As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Email Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Email
    End Get
  End Property

  ReadOnly Property ContactID_Email_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Email", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_Email = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "WorkEmail"

  ''' <summary>
  ''' WorkEmail projection, MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> _
  ReadOnly Property ContactID_WorkEmail As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(WorkEmail Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.WorkEmail
    End Get
  End Property

  ReadOnly Property ContactID_WorkEmail_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_WorkEmail", labelText) Then
        labelText = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_WorkEmail = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "WebSiteURL"

  ''' <summary>
  ''' WebSiteURL projection, MaxLength 256.
  ''' </summary>
  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)> _
  ReadOnly Property ContactID_WebSiteURL As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(WebSiteURL Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.WebSiteURL
    End Get
  End Property

  ReadOnly Property ContactID_WebSiteURL_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_WebSiteURL", labelText) Then
        labelText = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_WebSiteURL = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "LandLine1"

  ''' <summary>
  ''' First landline projection, MaxLength 20. The second number has its own property below.
  ''' </summary>
  <VSEditor("tblContact", "LandLine1", MaxLength:=20)> _
  ReadOnly Property ContactID_LandLine1 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(LandLine1 Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.LandLine1
    End Get
  End Property

  ReadOnly Property ContactID_LandLine1_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_LandLine1", labelText) Then
        labelText = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_LandLine1 = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "LandLine2"

  ''' <summary>
  ''' Second landline projection, MaxLength 20.
  ''' </summary>
  <VSEditor("tblContact", "LandLine2", MaxLength:=20)> _
  ReadOnly Property ContactID_LandLine2 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(LandLine2 Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.LandLine2
    End Get
  End Property

  ReadOnly Property ContactID_LandLine2_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_LandLine2", labelText) Then
        labelText = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_LandLine2 = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Mobile1"

  ''' <summary>
  ''' First mobile projection, MaxLength 20.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
  ReadOnly Property ContactID_Mobile1 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Mobile1 Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Mobile1
    End Get
  End Property

  ReadOnly Property ContactID_Mobile1_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Mobile1", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Mobile1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_Mobile1 = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Mobile2"

  ''' <summary>
  ''' Second mobile projection, MaxLength 20.
  ''' </summary>
  <VSEditor("tblContact", "Mobile2", MaxLength:=20)> _
  ReadOnly Property ContactID_Mobile2 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Mobile2 Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Mobile2
    End Get
  End Property

  ReadOnly Property ContactID_Mobile2_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Mobile2", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Mobile2", "Mobile 2")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Mobile2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Mobile2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_Mobile2 = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "AddressLine1"

  ''' <summary>
  ''' First address line, MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
  ReadOnly Property ContactID_AddressLine1 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(AddressLine1 Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.AddressLine1
    End Get
  End Property

  ReadOnly Property ContactID_AddressLine1_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_AddressLine1", labelText) Then
        labelText = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_AddressLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_AddressLine1 = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "AddressLine2"

  ''' <summary>
  ''' Second address line, MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
  ReadOnly Property ContactID_AddressLine2 As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(AddressLine2 Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.AddressLine2
    End Get
  End Property

  ReadOnly Property ContactID_AddressLine2_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_AddressLine2", labelText) Then
        labelText = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_AddressLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_AddressLine2 = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Town"

  ''' <summary>
  ''' Town projection, MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)> _
  ReadOnly Property ContactID_Town As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Town Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Town
    End Get
  End Property

  ReadOnly Property ContactID_Town_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Town", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Town", "Town")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Town_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_Town = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "County"

  ''' <summary>
  ''' County projection, MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)> _
  ReadOnly Property ContactID_County As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(County Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.County
    End Get
  End Property

  ReadOnly Property ContactID_County_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_County", labelText) Then
        labelText = EnsembleViewModel.GetTextString("County", "County")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_County_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_County = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "PostCode"

  ''' <summary>
  ''' PostCode projection, MaxLength 10.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
  ReadOnly Property ContactID_PostCode As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(PostCode Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.PostCode
    End Get
  End Property

  ReadOnly Property ContactID_PostCode_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_PostCode", labelText) Then
        labelText = EnsembleViewModel.GetTextString("PostCode", "Post Code")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_PostCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_PostCode = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "CountryCode"

  ''' <summary>
  ''' CountryCode projection, MaxLength 3.
  ''' </summary>
  <VSEditor("tblContact", "CountryCode", MaxLength:=3)> _
  ReadOnly Property ContactID_CountryCode As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(CountryCode Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.CountryCode
    End Get
  End Property

  ReadOnly Property ContactID_CountryCode_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_CountryCode", labelText) Then
        ' The fallback caption is Country Code, looked up under the resource key CountryCode.
        labelText = EnsembleViewModel.GetTextString("CountryCode", "Country Code")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_CountryCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CountryCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_CountryCode = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "CreatedDate"

  ''' <summary>
  ''' Non-nullable Date. When no contact is loaded, Return Nothing yields Date's default value
  ''' rather than a null.
  ''' </summary>
  <VSEditor("tblContact", "CreatedDate")> _
  ReadOnly Property ContactID_CreatedDate As Date
    Get
      If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.CreatedDate
    End Get
  End Property
  ReadOnly Property ContactID_CreatedDate_Formatted As String
    Get
      Dim FormattedText = ""
      If Not UserGetFormattedValue("ContactID_CreatedDate", FormattedText) Then
        ' Unlike the nullable dates, this formats unconditionally, so a missing contact shows the
        ' formatted default Date rather than an empty string.
        FormattedText = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_CreatedDate)
      End If
      Return FormattedText
    End Get
  End Property

  ReadOnly Property ContactID_CreatedDate_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_CreatedDate", labelText) Then
        labelText = EnsembleViewModel.GetTextString("CreatedDate", "Created Date")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_CreatedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' = Nothing compares against Date's default, the value returned when no contact is
            ' loaded, so list view hides the column then.
            If ContactID_CreatedDate = Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ActiveToDate"

  ''' <summary>
  ''' Nullable date, so a missing contact stays Nothing and its Formatted companion stays empty.
  ''' </summary>
  <VSEditor("tblContact", "ActiveToDate")> _
  ReadOnly Property ContactID_ActiveToDate As DateTime?
    Get
      If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.ActiveToDate
    End Get
  End Property
  ReadOnly Property ContactID_ActiveToDate_Formatted As String
    Get
      Dim FormattedText = ""
      If Not UserGetFormattedValue("ContactID_ActiveToDate", FormattedText) Then
        ' The same day, month and year pattern as ConsentDate_Formatted, applied only when a date
        ' is present.
        If Me.ContactID_ActiveToDate IsNot Nothing Then FormattedText = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_ActiveToDate)
      End If
      Return FormattedText
    End Get
  End Property

  ReadOnly Property ContactID_ActiveToDate_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_ActiveToDate", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ActiveToDate", "Active To Date")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' A nullable date hides in list view only when it is Nothing.
            If ContactID_ActiveToDate Is Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ContactCategory"

  ''' <summary>
  ''' Integer property holding a category value. Callers compare it with ContactCategoryEnum
  ''' members.
  ''' </summary>
  <VSEditor("tblContact", "ContactCategory")> _
  ReadOnly Property ContactID_ContactCategory As Integer
    Get
      ' Design mode returns the Contact member of the enum. A missing contact returns Nothing,
      ' which becomes the Integer default.
      If Bootstrapper.isDesignMode = True Then Return TortenixEnums.ContactCategoryEnum.Contact
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.ContactCategory
    End Get
  End Property

  ReadOnly Property ContactID_ContactCategory_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_ContactCategory", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' List view hides the column when the category equals ContactCategoryEnum.None.
            If ContactID_ContactCategory = TortenixEnums.ContactCategoryEnum.None Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Notes"

  ''' <summary>
  ''' Notes projection with the largest MaxLength in this class, 10000.
  ''' </summary>
  <VSEditor("tblContact", "Notes", MaxLength:=10000)> _
  ReadOnly Property ContactID_Notes As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Notes Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Notes
    End Get
  End Property

  ReadOnly Property ContactID_Notes_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Notes", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Notes", "Notes")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Notes_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Notes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_Notes = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ZendevioContactID"

  ''' <summary>
  ''' Nullable Guid projection. In design mode it returns a fixed Guid.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")> _
  ReadOnly Property ContactID_ZendevioContactID As Guid?
    Get
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      ' Nothing here and a Nothing value in the lookup look the same to callers and to the
      ' visibility check.
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.ZendevioContactID
    End Get
  End Property

  ReadOnly Property ContactID_ZendevioContactID_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_ZendevioContactID", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' List view hides the column when the value is Nothing, whether the contact is missing
            ' or the lookup value itself is Nothing.
            If ContactID_ZendevioContactID Is Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "BusinessType"

  ''' <summary>
  ''' Nullable Guid projection with the same Nothing handling as ContactID_ZendevioContactID.
  ''' </summary>
  <VSEditor("tblContact", "BusinessType")> _
  ReadOnly Property ContactID_BusinessType As Guid?
    Get
      If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.BusinessType
    End Get
  End Property

  ReadOnly Property ContactID_BusinessType_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_BusinessType", labelText) Then
        labelText = EnsembleViewModel.GetTextString("BusinessType", "Business Type")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_BusinessType_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_BusinessType")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_BusinessType Is Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Longitude"

  ''' <summary>
  ''' Single projection: design mode returns 1, and a missing contact returns 0 through Nothing.
  ''' </summary>
  <VSEditor("tblContact", "Longitude")> _
  ReadOnly Property ContactID_Longitude As Single
    Get
      If Bootstrapper.isDesignMode = True Then Return 1
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Longitude
    End Get
  End Property

  ReadOnly Property ContactID_Longitude_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Longitude", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Longitude", "Longitude")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Longitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Longitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' = Nothing on a Single compares with 0. A coordinate of exactly 0 is therefore hidden
            ' in list view, just like a missing one.
            If ContactID_Longitude = Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Latitude"

  ''' <summary>
  ''' Latitude follows the Longitude rules: 1 in design mode and 0 when no contact is loaded.
  ''' </summary>
  <VSEditor("tblContact", "Latitude")> _
  ReadOnly Property ContactID_Latitude As Single
    Get
      If Bootstrapper.isDesignMode = True Then Return 1
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Latitude
    End Get
  End Property

  ReadOnly Property ContactID_Latitude_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Latitude", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Latitude", "Latitude")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Latitude_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Latitude")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Same rule as Longitude: a value of 0 hides the column in list view.
            If ContactID_Latitude = Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "BlockAllCommunication"

  ''' <summary>
  ''' Boolean projection. False covers both a cleared flag and a contact that is not loaded yet.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")> _
  ReadOnly Property ContactID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return False
      Return LKContactViewModel.BlockAllCommunication
    End Get
  End Property

  ReadOnly Property ContactID_BlockAllCommunication_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_BlockAllCommunication", labelText) Then
        labelText = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Tags"

  ''' <summary>
  ''' Tags projection, MaxLength 4000, returned as one string without splitting.
  ''' </summary>
  <VSEditor("tblContact", "Tags", MaxLength:=4000)> _
  ReadOnly Property ContactID_Tags As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(Tags Value)"
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.Tags
    End Get
  End Property

  ReadOnly Property ContactID_Tags_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Tags", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Tags", "Tags")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Tags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Tags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_Tags = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Archive"

  ''' <summary>
  ''' The contact's archive flag. It is separate from ConsentQuestion_Archive, which reads the
  ''' question's flag.
  ''' </summary>
  <VSEditor("tblContact", "Archive")> _
  ReadOnly Property ContactID_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return False
      Return LKContactViewModel.Archive
    End Get
  End Property

  ReadOnly Property ContactID_Archive_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_Archive", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ArchivedDate"

  ''' <summary>
  ''' Nullable date with the same Formatted and visibility rules as ContactID_ActiveToDate.
  ''' </summary>
  <VSEditor("tblContact", "ArchivedDate")> _
  ReadOnly Property ContactID_ArchivedDate As DateTime?
    Get
      If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.ArchivedDate
    End Get
  End Property
  ReadOnly Property ContactID_ArchivedDate_Formatted As String
    Get
      Dim FormattedText = ""
      If Not UserGetFormattedValue("ContactID_ArchivedDate", FormattedText) Then
        ' The formatted text stays empty unless both the override is absent and a date exists.
        If Me.ContactID_ArchivedDate IsNot Nothing Then FormattedText = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_ArchivedDate)
      End If
      Return FormattedText
    End Get
  End Property

  ReadOnly Property ContactID_ArchivedDate_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_ArchivedDate", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_ArchivedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ArchivedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_ArchivedDate Is Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "AnonymisedDate"

  ''' <summary>
  ''' Nullable date. A contact that is not loaded and a row without the date both read as Nothing.
  ''' </summary>
  <VSEditor("tblContact", "AnonymisedDate")> _
  ReadOnly Property ContactID_AnonymisedDate As DateTime?
    Get
      If Bootstrapper.isDesignMode = True Then Return CDate("01-Jan-2000")
      Dim LKContactViewModel As LKContactViewModel = ContactID_ContactLK
      If LKContactViewModel Is Nothing Then Return Nothing
      Return LKContactViewModel.AnonymisedDate
    End Get
  End Property
  ReadOnly Property ContactID_AnonymisedDate_Formatted As String
    Get
      Dim FormattedText = ""
      If Not UserGetFormattedValue("ContactID_AnonymisedDate", FormattedText) Then
        If Me.ContactID_AnonymisedDate IsNot Nothing Then FormattedText = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ContactID_AnonymisedDate)
      End If
      Return FormattedText
    End Get
  End Property

  ReadOnly Property ContactID_AnonymisedDate_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ContactID_AnonymisedDate", labelText) Then
        labelText = EnsembleViewModel.GetTextString("AnonymisedDate", "Anonymised Date")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ContactID_AnonymisedDate Is Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Cache of the question lookup entry whose ID matches ConsentQuestion. It is refreshed lazily by
  ''' the getter below.
  ''' </summary>
  Private m_ConsentQuestion_ConsentQuestionLK As LKConsentQuestionViewModel
  Public Property ConsentQuestion_ConsentQuestionLK() As LKConsentQuestionViewModel
    Get
      ' An attached item first tries the parent's sources. A standalone item only checks that its
      ' own list exists.
      If ParentCollection Is Nothing = False Then

        ' Inside a collection whose record card is a ConsentQuestionViewModel, that card's own
        ' lookup is returned directly, bypassing the list and the cache. The test uses the exact
        ' runtime type, so a subclass of ConsentQuestionViewModel does not match.
        If ParentCollection.ParentRecordCardViewModel Is Nothing = False _
        AndAlso ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ConsentQuestionViewModel) Then

          Return DirectCast(ParentCollection.ParentRecordCardViewModel, ConsentQuestionViewModel).LKConsentQuestionViewModel

        ElseIf ParentCollection.ConsentQuestionLK Is Nothing Then

          ' With no shared list there is nothing to search. Nothing is returned before the cache
          ' is touched.
          Return Nothing

        End If

      ElseIf ConsentQuestionLK Is Nothing Then

        ' The same guard for a standalone item whose own list has not been loaded.
        Return Nothing

      End If

      ' The list is scanned only when the cache is empty or holds another question's entry. For
      ' example, with three questions where the second matches ConsentQuestion, the first read
      ' checks two entries and caches the second, and later reads return it without scanning until
      ' ConsentQuestion changes. When nothing matches, the cache stays Nothing and every read
      ' scans again.
      If m_ConsentQuestion_ConsentQuestionLK Is Nothing OrElse m_ConsentQuestion_ConsentQuestionLK.ID <> ConsentQuestion Then
        m_ConsentQuestion_ConsentQuestionLK = Nothing
        ' The parent's list is read directly here. The Else branch goes through ConsentQuestionLK,
        ' which for a standalone item is the local field.
        If ParentCollection Is Nothing = False Then
          For Each lk In ParentCollection.ConsentQuestionLK
            If lk.ID = ConsentQuestion Then
              m_ConsentQuestion_ConsentQuestionLK = lk
              Exit For
            End If
          Next
        Else
          For Each lk In ConsentQuestionLK
            If lk.ID = ConsentQuestion Then
              m_ConsentQuestion_ConsentQuestionLK = lk
              Exit For
            End If
          Next
        End If
      End If
      Return m_ConsentQuestion_ConsentQuestionLK
    End Get
    Set(value As LKConsentQuestionViewModel)
      ' Same write-through as ContactID_ContactLK: an entry with a different ID is copied into
      ' ConsentQuestion through its full setter. Assigning Nothing only empties the cache, and the
      ' next read searches again.
      m_ConsentQuestion_ConsentQuestionLK = value
      If m_ConsentQuestion_ConsentQuestionLK IsNot Nothing Then
        If ConsentQuestion <> m_ConsentQuestion_ConsentQuestionLK.ID Then
          ConsentQuestion = m_ConsentQuestion_ConsentQuestionLK.ID
          ' Passes the modified state to the collection when attached, and otherwise flags the
          ' item.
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
  ''' DisplayName of the matched question entry, or Nothing when no entry matches or no list is
  ''' available.
  ''' </summary>
  ReadOnly Property ConsentQuestion_DisplayName As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(DisplayName)"
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.DisplayName
    End Get
  End Property

#Region "ConsentQuestionDsc"

  ''' <summary>
  ''' Question description, MaxLength 100. Like every ConsentQuestion_* projection, it resolves
  ''' through ConsentQuestion_ConsentQuestionLK.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "ConsentQuestionDsc", MaxLength:=100)> _
  ReadOnly Property ConsentQuestion_ConsentQuestionDsc As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(ConsentQuestionDsc Value)"
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.ConsentQuestionDsc
    End Get
  End Property

  ReadOnly Property ConsentQuestion_ConsentQuestionDsc_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionDsc", labelText) Then
        ' Its fallback caption, Consent Question, is the same caption that ConsentQuestion_Label
        ' uses for the id field.
        labelText = EnsembleViewModel.GetTextString("ConsentQuestionDsc", "Consent Question")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_ConsentQuestionDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ConsentQuestion_ConsentQuestionDsc = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ConsentQuestionPositive"

  ''' <summary>
  ''' Wording for a positive answer, MaxLength 500. ConsentGiven_Reply shows it when consent is
  ''' given.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "ConsentQuestionPositive", MaxLength:=500)> _
  ReadOnly Property ConsentQuestion_ConsentQuestionPositive As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(ConsentQuestionPositive Value)"
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.ConsentQuestionPositive
    End Get
  End Property

  ReadOnly Property ConsentQuestion_ConsentQuestionPositive_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionPositive", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ConsentQuestionPositive", "Consent Question Positive")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_ConsentQuestionPositive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionPositive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ConsentQuestion_ConsentQuestionPositive = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ConsentQuestionNegative"

  ''' <summary>
  ''' Wording for a negative answer, MaxLength 500. ConsentGiven_Reply shows it when consent is not
  ''' given.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "ConsentQuestionNegative", MaxLength:=500)> _
  ReadOnly Property ConsentQuestion_ConsentQuestionNegative As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(ConsentQuestionNegative Value)"
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.ConsentQuestionNegative
    End Get
  End Property

  ReadOnly Property ConsentQuestion_ConsentQuestionNegative_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionNegative", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ConsentQuestionNegative", "Consent Question Negative")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_ConsentQuestionNegative_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionNegative")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ConsentQuestion_ConsentQuestionNegative = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ConsentQuestionAdditionalText"

  ''' <summary>
  ''' Extra question text, MaxLength 1000.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "ConsentQuestionAdditionalText", MaxLength:=1000)> _
  ReadOnly Property ConsentQuestion_ConsentQuestionAdditionalText As String
    Get
      If Bootstrapper.isDesignMode = True Then Return "(ConsentQuestionAdditionalText Value)"
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.ConsentQuestionAdditionalText
    End Get
  End Property

  ReadOnly Property ConsentQuestion_ConsentQuestionAdditionalText_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_ConsentQuestionAdditionalText", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ConsentQuestionAdditionalText", "Consent Question Additional Text")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_ConsentQuestionAdditionalText_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_ConsentQuestionAdditionalText")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            If ConsentQuestion_ConsentQuestionAdditionalText = "" Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ContactCategory"

  ''' <summary>
  ''' The question's category, not the contact's. ConsentQuestionIconPath and ContactCategoryToolTip
  ''' both branch on this value.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "ContactCategory")> _
  ReadOnly Property ConsentQuestion_ContactCategory As Integer
    Get
      ' Design mode returns Contact. A missing question returns the Integer default.
      If Bootstrapper.isDesignMode = True Then Return TortenixEnums.ContactCategoryEnum.Contact
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.ContactCategory
    End Get
  End Property

  ReadOnly Property ConsentQuestion_ContactCategory_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_ContactCategory", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_ContactCategory_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_ContactCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Same None rule as the contact category: list view hides the column when the value
            ' equals None.
            If ConsentQuestion_ContactCategory = TortenixEnums.ContactCategoryEnum.None Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "MinorOrAdult"

  ''' <summary>
  ''' Byte property. Design mode returns MinorOrAdultEnum.Both, and no matching question returns 0
  ''' through Nothing.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "MinorOrAdult")> _
  ReadOnly Property ConsentQuestion_MinorOrAdult As Byte
    Get
      If Bootstrapper.isDesignMode = True Then Return TortenixCoreEnums.MinorOrAdultEnum.Both
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.MinorOrAdult
    End Get
  End Property
  ReadOnly Property ConsentQuestion_MinorOrAdult_Formatted As String
    Get
      Dim FormattedText = ""
      If Not UserGetFormattedValue("ConsentQuestion_MinorOrAdult", FormattedText) Then
        ' The three enum members map to fixed English words rather than language strings. Any
        ' other value formats as an empty string.
        Select Case ConsentQuestion_MinorOrAdult
          Case TortenixCoreEnums.MinorOrAdultEnum.Both
            FormattedText = "Both"
          Case TortenixCoreEnums.MinorOrAdultEnum.Minor
            FormattedText = "Minor"
          Case TortenixCoreEnums.MinorOrAdultEnum.Adult
            FormattedText = "Adult"
          Case Else
            FormattedText = ""
        End Select
      End If
      Return FormattedText
    End Get
  End Property

  ReadOnly Property ConsentQuestion_MinorOrAdult_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_MinorOrAdult", labelText) Then
        labelText = EnsembleViewModel.GetTextString("MinorOrAdult", "Minor Or Adult")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_MinorOrAdult_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_MinorOrAdult")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "ValidMonths"

  ''' <summary>
  ''' Byte month count. Design mode returns 1 and a missing question returns 0. VisibleNotNull never
  ''' hides it.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "ValidMonths")> _
  ReadOnly Property ConsentQuestion_ValidMonths As Byte
    Get
      If Bootstrapper.isDesignMode = True Then Return 1
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.ValidMonths
    End Get
  End Property

  ReadOnly Property ConsentQuestion_ValidMonths_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_ValidMonths", labelText) Then
        labelText = EnsembleViewModel.GetTextString("ValidMonths", "Valid Months")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_ValidMonths_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_ValidMonths")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "OrderBy"

  ''' <summary>
  ''' Integer sort position taken from the question lookup.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "OrderBy")> _
  ReadOnly Property ConsentQuestion_OrderBy As Integer
    Get
      If Bootstrapper.isDesignMode = True Then Return 1
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return Nothing
      Return LKConsentQuestionViewModel.OrderBy
    End Get
  End Property

  ReadOnly Property ConsentQuestion_OrderBy_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_OrderBy", labelText) Then
        labelText = EnsembleViewModel.GetTextString("OrderBy", "Order By")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_OrderBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_OrderBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' An order value of 0, which is also what a missing question yields, hides the column
            ' in list view.
            If ConsentQuestion_OrderBy = Nothing Then Return False
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region

#Region "Archive"

  ''' <summary>
  ''' The question's archive flag. AvailableConsentQuestionLK uses the same flag on the list entries
  ''' to drop archived questions.
  ''' </summary>
  <VSEditor("tblConsentQuestion", "Archive")> _
  ReadOnly Property ConsentQuestion_Archive As Boolean
    Get
      If Bootstrapper.isDesignMode = True Then Return False
      Dim LKConsentQuestionViewModel As LKConsentQuestionViewModel = ConsentQuestion_ConsentQuestionLK
      If LKConsentQuestionViewModel Is Nothing Then Return False
      Return LKConsentQuestionViewModel.Archive
    End Get
  End Property

  ReadOnly Property ConsentQuestion_Archive_Label As String
    Get
      Dim labelText = ""
      If Not UserGetLabelDsc("ConsentQuestion_Archive", labelText) Then
        labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return labelText
    End Get
  End Property
  ReadOnly Property ConsentQuestion_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ConsentQuestion_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            Return True
          End If
          Return True
      End Select
      Return False
    End Get
  End Property

#End Region
#End Region
#End Region
 

  ''' <summary>
  ''' Builds a throwaway instance for designers from a new collection and an empty model.
  ''' </summary>
  Public Shared ReadOnly Property ContactConsentViewModel_DesignMode() As ContactConsentViewModel
    Get
      ' Passing True attaches it, so the instance is added to the new collection's vmList.
      ' ItemModelBase is then set directly.
      Dim vm As New ContactConsentViewModel(New ContactConsentViewModelCollection, True)
      Dim m As New ContactConsentModel
      vm.ItemModelBase = m
      Return vm
    End Get
  End Property
  ''' <summary>
  ''' Localised yes or no for ConsentGiven, taken from Language with English defaults.
  ''' </summary>
  ReadOnly Property ConsentGiven_YesNo As String
    Get
      If ConsentGiven = True Then
        Return Language.GetLanguageString("ConsentGiven_Yes", "Yes")
      End If
      Return Language.GetLanguageString("ConsentGiven_No", "No")
    End Get
  End Property

  ''' <summary>
  ''' Chooses the question's positive or negative wording from ConsentGiven. Both come from the
  ''' question lookup, so the reply is Nothing until a matching question entry is found.
  ''' </summary>
  ReadOnly Property ConsentGiven_Reply As String
    Get
      If ConsentGiven = True Then
        Return ConsentQuestion_ConsentQuestionPositive
      End If
      Return ConsentQuestion_ConsentQuestionNegative
    End Get
  End Property

  ''' <summary>
  ''' Only Pupil questions get the Pupil icon name. Every other category, Teacher included, uses
  ''' Contact.
  ''' </summary>
  ReadOnly Property ConsentQuestionIconPath As String
    Get
      Select Case ConsentQuestion_ContactCategory
        Case TortenixEnums.ContactCategoryEnum.Pupil
          Return "Pupil"
        Case Else
          Return "Contact"
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Unlike the icon, Teacher has its own tooltip here. These texts are fixed strings rather than
  ''' language lookups.
  ''' </summary>
  ReadOnly Property ContactCategoryToolTip As String
    Get
      Select Case ConsentQuestion_ContactCategory
        Case TortenixEnums.ContactCategoryEnum.Pupil
          Return "Question relative to this contacts role of a Pupil"
        Case TortenixEnums.ContactCategoryEnum.Teacher
          Return "Question relative to this contacts role of a Teacher"
        Case Else
          Return "Question relative to being a general contact"
      End Select
    End Get
  End Property

#Region "Data"

  ''' <summary>
  ''' Overload that loads a specific row.
  ''' </summary>
  Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stores the ID on the item first, because the parameterless overload reads Me.ID for both the
    ' request and the not-found message.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The mask is saved before the UpdateRequired check, so it is recorded even when no fetch
    ' happens.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is needed, a new ServerReplyContext is returned without contacting the
    ' server, and the current model stays as it is.
    If Not UpdateRequired() Then Return New ServerReplyContext
    ' Only standalone items load the question list here. Items in a collection read the parent's
    ' shared list through ConsentQuestionLK.
    If ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookups()
    End If
    ' The before hook runs after the lookups and before the server request.
    BeforeGetItem()
    Dim proxy As New ContactConsentProxy
    Dim reply = Await proxy.GetContactConsentAsync(ID, False)
    ' A failed reply skips this block, and the item keeps its current model and modified state.
    If reply.Success Then
      ' A successful call with no model means the row was not found. The reply is turned into a
      ' failure with a message naming the ID, and the item's current model is left unchanged.
      If reply.Model Is Nothing Then
        reply.ResultInformation = ""
        reply.Success = False
        reply.ErrorContext = New ErrorContext(String.Format("ContactConsent with ID {0} not found", ID), "", "")
        Return reply.ToServerReplyContext
      End If
      ' The model is assigned first, then linked tables and the after hook run, then a blanket
      ' notification is raised. Each step can rely on the new model being in place.
      ItemModel = reply.Model
      LoadLinkedTables()
      AfterGetItem()
      ' An empty property name tells INotifyPropertyChanged listeners that every property may have
      ' changed, so all bindings on this item read again.
      RaisePropertyChanged("")
      ' Modified is cleared last, so flags set by the hooks while loading do not survive the load.
      Modified = False
    End If
    ' The reply is converted and returned whether the request succeeded or failed.
    Return reply.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Each step stops on failure and returns that step's reply: local checks, the before hook, the
  ''' server update, then the after hook.
  ''' </summary>
  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    Dim reply As ServerReplyContext = OKToSave()
    If Not reply.Success Then Return reply
    reply = Await BeforeUpdateUserCode()
    If Not reply.Success Then Return reply
    Dim proxy As New ContactConsentProxy
    ' Sends the whole ItemModel to the server through a new proxy, which UpdateLKData reuses
    ' afterwards.
    reply = Await proxy.UpdateContactConsentAsync(ItemModel, False)
    If Not reply.Success Then Return reply
    reply = Await AfterUpdateUserCode()
    If Not reply.Success Then Return reply
    ' Modified is cleared only when all four steps have succeeded.
    Modified = False
    ' The sync push runs after Modified is cleared, and its outcome does not change the reply that
    ' is returned.
    Await UpdateLKData(proxy)
    Return reply
  End Function

  ''' <summary>
  ''' WasAddedOrModified is tested first, and only otherwise is a deletion sent by the
  ''' ContactConsent key. A model with neither flag sends nothing.
  ''' </summary>
  Public Async Function UpdateLKData(ByVal ContactConsentProxy As ContactConsentProxy) As Task
    If ItemModel.WasAddedOrModified Then
      ' The sync record carries the five row fields read through this view model's getters.
      ' ItemModel must be loaded for these values to come from the saved row rather than from the
      ' lookup fallback.
      Dim syncModel As New syncContactConsentModel With {
        .ContactConsent = ContactConsent,
        .ContactID = ContactID,
        .ConsentQuestion = ConsentQuestion,
        .ConsentDate = ConsentDate,
        .ConsentGiven = ConsentGiven}
      Await ContactConsentProxy.UpdateContactConsentToSyncAsync(True, syncModel, False)
    ElseIf ItemModel.WasDeleted Then
      Await ContactConsentProxy.DeleteContactConsentToSyncAsync(True, ContactConsent, False)
    End If
  End Function

  ''' <summary>
  ''' Guarded by LookupsLoaded, which is set before the first await. A second call while the request
  ''' is still running returns True without sending another request.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    If Not LookupsLoaded Then
      ' The flag stays set even if the request fails, so a failed load is not retried through this
      ' method.
      LookupsLoaded = True
      Dim proxy As New ConsentQuestionProxy
      ' ConfigureAwait(False) lets the rest of the method, including the list assignment and the
      ' notifications, continue on a thread pool thread instead of the caller's context.
      Dim reply = Await proxy.ConsentQuestionLookupAsync("", False).ConfigureAwait(False)
      Dim lkList As New List(Of LKConsentQuestionViewModel)
      If reply.Success Then
        ' Each server model is wrapped in its own LKConsentQuestionViewModel. The list is assigned
        ' through ConsentQuestionLK, which writes only the local field.
        For Each lkModel In reply.ModelList
          lkList.Add(New LKConsentQuestionViewModel With {.LKConsentQuestionModel = lkModel})
        Next
        ConsentQuestionLK = lkList
      Else
        ' A failed reply gives an empty list rather than Nothing. AvailableConsentQuestionLK then
        ' returns an empty list when the base supplies none, and the question lookup finds no
        ' match.
        ConsentQuestionLK = New List(Of LKConsentQuestionViewModel)
      End If
      ' Tells bindings that the available questions and the display name may now resolve.
      RaisePropertyChanged("AvailableConsentQuestionLK")
      RaisePropertyChanged("ConsentQuestion_DisplayName")
      RaisePropertyChanged("ConsentQuestion_DisplayName")
    End If
    ' Always returns True, so callers cannot tell a failed load from a successful one through this
    ' value.
    Return True
  End Function

  ''' <summary>
  ''' Loads the contact lookup for the current ContactID and is started in the background by the
  ''' ContactID_ContactLK getter.
  ''' </summary>
  Public Async Function EnsureContactID_ContactLKLoaded() As Task
    ' Checks the cache again, because several getter reads may have queued loads. A run that finds
    ' the cache already matching ContactID does nothing.
    If m_ContactID_ContactLK Is Nothing OrElse m_ContactID_ContactLK.ID <> ContactID Then
      Dim proxy As New ContactProxy
      Dim reply = Await proxy.ContactLookupItemAsync(ContactID, False)
      ' On failure the error is shown and the cache keeps its previous value, so the next read of
      ' ContactID_ContactLK tries again.
      If Not reply.Success Then
        DisplayErrorMessage("Lookup Contact", reply.ErrorContext, Nothing)
      Else
        ' Wraps the returned model in a new LKContactViewModel and replaces the cache.
        m_ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = reply.Model}
        RaisePropertyChanged("ContactID_ContactLK")
        RaisePropertyChanged("ContactID_DisplayName")
        ' Only the lookup and ContactID_DisplayName are notified by name. The other ContactID_*
        ' projections are not named here, and LookupPopulated receives the lookup's property name.
        LookupPopulated("ContactID_ContactLK")
      End If
    End If
  End Function

#End Region

End Class
#End Region
