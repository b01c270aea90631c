' Exposes one contact activity item to the UI: its own BCCopy, ViewedDate and Archive fields, plus
' read-only details of the linked contact. Getters read ItemModel first, then fall back to the
' lookup view model from InitLookupViewModel, and return placeholders in design mode. Setters
' write through ChangePropertyValue, raise change notifications, flag the model, the item and
' (when attached) the parent collection as modified, and report the old value to PropertyModified.
' Each _Label, _Visible and _ToolTip companion asks a user hook first and uses a default
' otherwise. Contact details all go through ContactID_ContactLK, which loads the contact lookup in
' the background when it does not match ContactID.
Imports System.Collections.ObjectModel

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models

Imports Zendevio.ViewModels

Partial Public Class ContactActivityItemViewModel
  Inherits ListModifyItemBaseViewModel

#Region " Model Properties "

  <VSEditor("tblContactActivityItem", "BCCopy")>
  Public Property BCCopy As Boolean
    Get
      ' Nothing converts to False for a Boolean, so the designer always shows the box unticked.
      If Bootstrapper.IsDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then Return ItemModel.BCCopy
      ' Used only when there is no ItemModel: the value comes from the lookup row by column name,
      ' and plain Nothing (False) is returned if neither source exists.
      If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Boolean)("BCCopy")
      Return Nothing
    End Get
    Set(ByVal Value As Boolean)
      ' The setter uses ItemModel directly, so it must exist before any assignment. The old value
      ' is taken before the change so that PropertyModified receives what was there.
      Dim Before = ItemModel.BCCopy
      ' A notification is raised only when ChangePropertyValue reports a real change. The flagging
      ' below runs either way, so assigning the same value still marks everything modified.
      If ChangePropertyValue(ItemModel.BCCopy, Value, "BCCopy") Then RaisePropertyChanged("BCCopy")
      ItemModel.MarkAsModified()
      ' Modified state goes to the parent collection only for attached items. A detached item
      ' records it on itself alone.
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("BCCopy", Before, True)
    End Set
  End Property

  Public ReadOnly Property BCCopy_Label As String
    Get
      Dim sTmp As String = ""
      ' UserGetLabelDsc returns True when user code has put a label into sTmp. Otherwise the text
      ' comes from EnsembleViewModel by key, with the given default.
      If Not UserGetLabelDsc("BCCopy", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("BCCopy", "BCCopy")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property BCCopy_Visible As Boolean
    Get
      ' Hidden gives False and Visible gives True. When nothing is specified the field shows in
      ' both view modes, and any other result hides it.
      Select Case UserCodeCheckVisibility("BCCopy")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property BCCopy_ToolTip As String
    Get
      ' An empty result from the user hook, including an unset tooltip, falls back to the fixed
      ' prompt text.
      Dim sTmp As String = UserDefinedToolTip("BCCopy")
      If sTmp = "" Then
        sTmp = "Enter BCCopy"
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ViewedDate_Formatted As String
    Get
      Dim sTmp As String = ""
      ' A user hook that supplies formatted text wins. Otherwise an empty date stays as "" and a
      ' set date is formatted.
      If Not UserGetFormattedValue("ViewedDate", sTmp) Then
        If ViewedDate IsNot Nothing Then
          ' The pattern gives a two-digit day, the month abbreviation in the current UI culture,
          ' and a two-digit year, joined by hyphens. As a result the text varies with the user's
          ' UI language.
          sTmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ViewedDate)
        End If
      End If
      Return sTmp
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "ViewedDate")>
  Public Property ViewedDate As Date?
    Get
      ' Returns a fixed sample date so the designer has a value to format and display.
      If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
      ' When ItemModel exists it is authoritative: a null date there gives Nothing without
      ' consulting the lookup row.
      If ItemModel IsNot Nothing Then
        If ItemModel.ViewedDate IsNot Nothing Then
          Return ItemModel.ViewedDate
        End If
        Return Nothing
      End If
      If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Date?)("ViewedDate")
      Return Nothing
    End Get
    Set(ByVal Value As Date?)
      Dim Before = ItemModel.ViewedDate
      ' Both ViewedDate and ViewedDate_Formatted are raised, because the formatted text is derived
      ' from the date and bindings to it would go stale otherwise.
      If ChangePropertyValue(ItemModel.ViewedDate, Value, "ViewedDate") Then
        RaisePropertyChanged("ViewedDate")
        RaisePropertyChanged("ViewedDate_Formatted")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ViewedDate", Before, True)
    End Set
  End Property

  Public ReadOnly Property ViewedDate_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ViewedDate", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("ViewedDate", "Viewed Date")
      End If
      Return sTmp
    End Get
  End Property

  ''' <summary>
  ''' A checkbox view of the nullable date: ticked means a date is present.
  ''' </summary>
  Public Property ViewedDate_IsChecked As Boolean
    Get
      Return ViewedDate.HasValue
    End Get
    Set(ByVal Value As Boolean)
      ' The state is captured before the assignment, because the ViewedDate setter below changes
      ' HasValue.
      Dim Before As Boolean
      Before = ViewedDate.HasValue
      ' Unticking clears the date. Ticking always stores today's date at midnight, replacing any
      ' date already there. Both paths go through the ViewedDate setter, so its modified flags and
      ' notifications fire too.
      If Value = False Then
        ViewedDate = Nothing
       Else
        ViewedDate = Date.Now.Date
      End If
      RaisePropertyChanged("ViewedDate_IsChecked")
      ' Visibility is re-raised because in Blank mode ViewedDate_Visible depends on whether a date
      ' exists.
      RaisePropertyChanged("ViewedDate_Visible")
      PropertyModified("ViewedDate_IsChecked", Before, True)
    End Set
  End Property

  Public ReadOnly Property ViewedDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ViewedDate")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' In Blank view mode an empty date hides the field. Every other mode shows it when no
            ' user rule applies.
            If ViewedDate Is Nothing Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property ViewedDate_ToolTip As String
    Get
      Dim sTmp As String = UserDefinedToolTip("ViewedDate")
      If sTmp = "" Then
        sTmp = "Enter ViewedDate"
      End If
      Return sTmp
    End Get
  End Property

  <VSEditor("tblContactActivityItem", "Archive")>
  Public Property Archive As Boolean
    Get
      ' As with BCCopy, design mode and the no-source case both give False.
      If Bootstrapper.IsDesignMode Then Return Nothing
      If ItemModel IsNot Nothing Then Return ItemModel.Archive
      If LKContactActivityItemViewModel IsNot Nothing Then Return LKContactActivityItemViewModel.GetValue(Of Boolean)("Archive")
      Return Nothing
    End Get
    Set(ByVal Value As Boolean)
      ' The setter requires ItemModel and follows the same record-old-value, change, notify, flag
      ' sequence as the other model setters.
      Dim Before = ItemModel.Archive
      If ChangePropertyValue(ItemModel.Archive, Value, "Archive") Then RaisePropertyChanged("Archive")
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("Archive", Before, True)
    End Set
  End Property

  Public ReadOnly Property Archive_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("Archive", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("Archive", "Archive")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property Archive_Visible As Boolean
    Get
      ' Archive has no view-mode-specific rule: unless user code hides it, it is shown.
      Select Case UserCodeCheckVisibility("Archive")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Archive_ToolTip As String
    Get
      Dim sTmp As String = UserDefinedToolTip("Archive")
      If sTmp = "" Then
        sTmp = "Enter Archive"
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property FormWidth() As Integer
    Get
      ' A positive width from the user hook wins, and zero or negative falls back to 800. The hook
      ' is called twice when it wins, so it should return the same value on both calls.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
      Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight() As Integer
    Get
      ' Same rule as FormWidth: a positive user height, otherwise 590.
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
      Return 590
    End Get
  End Property

#End Region

#Region " Linked Viewmodel "


  Private Property vmLK As ObservableCollection(Of ILKContactActivityItemViewModel)

  ''' <summary>
  ''' Exposes the lookup view model created in InitLookupViewModel. The model getters read from it
  ''' when ItemModel is absent.
  ''' </summary>
  Public ReadOnly Property LKContactActivityItemViewModel() As LKContactActivityItemViewModel
    Get
      Return LKViewModel
    End Get
  End Property

  Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
    Get
      ' An item built without a parent collection has no record card parent, so Nothing is
      ' returned instead of throwing.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property

  ''' <summary>
  ''' When Attach is True the item adds itself to the parent's vmList before initialisation runs,
  ''' and Attached later decides where modified flags go.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As ContactActivityItemViewModelCollection, ByVal Attach As Boolean)
    Me.ParentCollection = ParentCollection
    Me.Attached = Attach
    If Attach Then
      Me.ParentCollection.vmList.Add(Me)
    End If
    ViewModelInitialisation()
  End Sub

  ''' <summary>
  ''' Sets the first tab, the item type description, and, outside design mode only, the menu and
  ''' toolbar.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    ItemTypeDsc = "ContactActivityItems"
    If Not Bootstrapper.IsDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub

  ''' <summary>
  ''' Intentionally empty override: this item loads no linked tables of its own.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
  End Sub

  ''' <summary>
  ''' Creates a lookup view model with a fresh lookup model. That object is what
  ''' LKContactActivityItemViewModel returns for the getter fallbacks.
  ''' </summary>
  Protected Overrides Sub InitLookupViewModel()
    Dim vm As New LKContactActivityItemViewModel
    vm.LKContactActivityItemModel = New LKContactActivityItemModel
    LKViewModel = vm
  End Sub

#End Region

#Region " Lookups "


  ''' <summary>
  ''' The cached contact lookup for ContactID. Reading it when ContactID is set but the cache is
  ''' empty or holds another ID starts a background load and returns the current cache immediately.
  ''' The first read after ContactID changes can therefore give Nothing or the previous contact.
  ''' </summary>
  Public Property ContactID_ContactLK() As LKContactViewModel
    Get
      If ContactID <> Nothing Then
        If m_ContactID_ContactLK Is Nothing OrElse m_ContactID_ContactLK.ID <> ContactID Then  ' Value was set externally
          ' The task is fire-and-forget and any exception is swallowed, so a failed load leaves
          ' the cache unchanged. Each read made while the IDs differ can start another load.
          Task.Run(
            Async Function() As Task
              Try
                Await EnsureContactID_ContactLKLoaded()
              Catch
              End Try
            End Function)
        End If
      End If
      Return m_ContactID_ContactLK
    End Get
    Set(ByVal Value As LKContactViewModel)
      ' Setting a lookup copies its ID into ContactID when they differ. Setting Nothing only
      ' clears the cache and leaves ContactID as it was.
      m_ContactID_ContactLK = Value
      If m_ContactID_ContactLK IsNot Nothing Then
        If ContactID <> m_ContactID_ContactLK.ID Then
          ContactID = m_ContactID_ContactLK.ID
          ' Unlike the model setters, this sets only one flag: the parent collection's when
          ' attached, the item's own otherwise.
          If Attached Then ParentCollection.Modified = True Else Modified = True
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns a design-time placeholder, or Nothing while no lookup is cached. Reading
  ''' ContactID_ContactLK here may start the background load.
  ''' </summary>
  Public ReadOnly Property ContactID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.DisplayName
    End Get
  End Property

  ''' <summary>
  ''' The attribute ties the value to the contact table column and length. The property itself is
  ''' read-only and only mirrors the cached lookup.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property ContactID_ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.ContactName
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactName_Label As String
    Get
      Dim sTmp As String = ""
      ' The user hook is keyed by the full property name. The default text uses only the bare
      ' column key.
      If Not UserGetLabelDsc("ContactID_ContactName", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_ContactName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' In VB, Nothing = "" is True, so in Blank mode the name is hidden both when it is
            ' empty and when the contact lookup has not loaded yet.
            If ContactID_ContactName = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property ContactID_Individual As Boolean
    Get
      ' Nothing becomes False for this Boolean, so both design mode and a missing lookup report
      ' False.
      If Bootstrapper.IsDesignMode Then Return Nothing
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.Individual
    End Get
  End Property

  Public ReadOnly Property ContactID_Individual_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_Individual", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("Individual", "Individual")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Individual")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          ' Unlike the text fields, Individual has no emptiness check: it stays visible in Blank
          ' mode because a Boolean is never blank.
          If ViewMode = ViewModeEnum.Blank Then
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Mirrors the lookup's Title, with Nothing until the contact lookup is cached.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property ContactID_Title As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Title Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.Title
    End Get
  End Property

  Public ReadOnly Property ContactID_Title_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_Title", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("Title", "Title")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Title")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' An empty or not-yet-loaded title is hidden in Blank mode, and shown in all other
            ' modes unless user code decides otherwise.
            If ContactID_Title = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property ContactID_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
      ' Each contact property re-reads ContactID_ContactLK, so each one can trigger the mismatch
      ' check and a background load on its own.
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.FirstName
    End Get
  End Property

  Public ReadOnly Property ContactID_FirstName_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_FirstName", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("FirstName", "First Name")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_FirstName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' Same Blank-mode rule as the other text fields: hide when empty or when the lookup is
            ' missing.
            If ContactID_FirstName = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property ContactID_MiddleName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(MiddleName Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.MiddleName
    End Get
  End Property

  Public ReadOnly Property ContactID_MiddleName_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_MiddleName", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("MiddleName", "Middle Name")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_MiddleName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' Middle names are often empty, so in Blank mode this field is commonly hidden.
            If ContactID_MiddleName = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property ContactID_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
      Dim LK = ContactID_ContactLK
      ' Nothing is returned while the lookup is absent, and the Visible property below treats that
      ' the same as an empty last name.
      If LK Is Nothing Then Return Nothing
      Return LK.LastName
    End Get
  End Property

  Public ReadOnly Property ContactID_LastName_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_LastName", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("LastName", "Last Name")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LastName")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            If ContactID_LastName = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property ContactID_KnownAs As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(KnownAs Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      ' Returns the lookup's KnownAs value. The MaxLength of 100 in the attribute is metadata only
      ' and is not enforced here.
      Return LK.KnownAs
    End Get
  End Property

  Public ReadOnly Property ContactID_KnownAs_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_KnownAs", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("KnownAs", "Known As")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_KnownAs")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' Blank mode hides an empty KnownAs. Other modes show it even when empty.
            If ContactID_KnownAs = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Email", MaxLength:=100)>
  Public ReadOnly Property ContactID_Email As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Email Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      ' Returns the contact's Email from the cache. No validation or formatting is applied.
      Return LK.Email
    End Get
  End Property

  Public ReadOnly Property ContactID_Email_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_Email", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("Email", "Email")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_Email_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_Email")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' An empty Email is hidden in Blank mode only.
            If ContactID_Email = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
  Public ReadOnly Property ContactID_WorkEmail As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(WorkEmail Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      ' Returns the work email through the same cached lookup as Email.
      Return LK.WorkEmail
    End Get
  End Property

  Public ReadOnly Property ContactID_WorkEmail_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_WorkEmail", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            If ContactID_WorkEmail = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "WebSiteURL", MaxLength:=256)>
  Public ReadOnly Property ContactID_WebSiteURL As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(WebSiteURL Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      ' The URL is returned as stored in the lookup. No check is made that it is well-formed.
      Return LK.WebSiteURL
    End Get
  End Property

  Public ReadOnly Property ContactID_WebSiteURL_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_WebSiteURL", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("WebSiteURL", "Web Site URL")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' In Blank mode a missing website hides the field.
            If ContactID_WebSiteURL = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine1", MaxLength:=20)>
  Public ReadOnly Property ContactID_LandLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LandLine1 Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      ' Phone numbers are passed through unformatted from the lookup.
      Return LK.LandLine1
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine1_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_LandLine1", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("LandLine1", "Land Line 1")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine1")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' An empty first land line is hidden in Blank mode.
            If ContactID_LandLine1 = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LandLine2", MaxLength:=20)>
  Public ReadOnly Property ContactID_LandLine2 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(LandLine2 Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.LandLine2
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine2_Label As String
    Get
      Dim sTmp As String = ""
      If Not UserGetLabelDsc("ContactID_LandLine2", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("LandLine2", "Land Line 2")
      End If
      Return sTmp
    End Get
  End Property

  Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ContactID_LandLine2")
        Case CheckVisibilityEnum.Hidden
          Return False
        Case CheckVisibilityEnum.Visible
          Return True
        Case CheckVisibilityEnum.NotSpecified
          If ViewMode = ViewModeEnum.Blank Then
            ' The second land line follows the same rule as the first: hidden in Blank mode when
            ' empty.
            If ContactID_LandLine2 = "" Then Return False
            Return True
           Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns the first mobile number from the cached contact lookup, or Nothing before it loads.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
  Public ReadOnly Property ContactID_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(Mobile1 Value)"
      Dim LK = ContactID_ContactLK
      If LK Is Nothing Then Return Nothing
      Return LK.Mobile1
    End Get
  End Property

  Public ReadOnly Property ContactID_Mobile1_Label As String
    Get
      Dim sTmp As String = ""
      ' The user label for ContactID_Mobile1 wins. Otherwise the localized text for the Mobile1
      ' key is used, with its default text.
      If Not UserGetLabelDsc("ContactID_Mobile1", sTmp) Then
        sTmp = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
      End If
      Return sTmp
    End Get
  End Property

#End Region

End Class
