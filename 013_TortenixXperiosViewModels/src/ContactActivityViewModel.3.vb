' Exposes fields of a contact activity record to the user interface, with a value, a label, a
' tooltip and a visibility flag for each field. Editable values are read from and written to
' ItemModel. Read-only values are pulled from the campaign stage and contact lookup records.
' Labels, tooltips and visibility first ask the user-customisation hooks and fall back to language
' strings or built-in rules. The constructor attaches the view model to its parent collection and
' creates the item and attachment child collections. The Add functions create child models through
' ItemModel, wrap each in a view model and make it the current record.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ContactActivityViewModel

  ''' <summary>
  ''' Decides whether the nullable sender ID is shown, following the same Hide/Show/Notspecified
  ''' pattern used by the other _Visible properties in this class.
  ''' </summary>
  Public ReadOnly Property SecureMessageSenderID_Visible As Boolean
    Get
      ' A user-code override wins outright. Only when it reports Notspecified do the built-in
      ' rules below apply.
      Select Case UserCodeCheckVisibility("SecureMessageSenderID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' In View mode an unset nullable is hidden, so a read-only screen shows no empty sender
          ' field. In any other mode the field stays visible so it can be filled in.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If Not SecureMessageSenderID.HasValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        ' Any enum value not handled above hides the field.
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SecureMessageSenderID_ToolTip As String
    Get
      ' An empty user-defined tooltip counts as no override, and the language string with an
      ' English default is used instead.
      Dim Tip As String = UserDefinedToolTip("SecureMessageSenderID")
      If Tip = "" Then
        Tip = XperiosLanguage.GetLanguageString("SecureMessageSenderID_ToolTip", "Enter Secure Message Sender ID")
      End If
      Return Tip
    End Get
  End Property

  ''' <summary>
  ''' The attribute carries the source table and column for this field. The getter returns a fixed
  ''' sample value in design mode so designers have something to show.
  ''' </summary>
  <VSEditor("tblContactActivity", "SMSSendResultCode")>
  Public Property SMSSendResultCode As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 1
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SMSSendResultCode
      Else
        ' With no model loaded the getter returns 0, which the View-mode visibility rule below
        ' treats as an empty value.
        Return 0
      End If
    End Get
    Set(value As Integer)
      ' Assignments are dropped silently while no model is loaded.
      If ItemModel IsNot Nothing Then
        ' The old value is captured before ChangePropertyValue is given the model property, so
        ' PropertyModified still receives the value from before the edit.
        Dim OldValue = ItemModel.SMSSendResultCode
        ' The change notification is raised only when ChangePropertyValue reports a change, so
        ' bindings are not refreshed for an identical value.
        If Me.ChangePropertyValue(ItemModel.SMSSendResultCode, value, "SMSSendResultCode") Then
          RaisePropertyChanged("SMSSendResultCode")
        End If
        ' The model, the parent collection and this view model are flagged as modified whenever a
        ' model exists, whether or not ChangePropertyValue reported a change.
        DirectCast(ItemModel, BaseModel).MarkAsModified()
        ' Only an attached view model is in its parent collection's list, so only then is that
        ' collection flagged.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        ' Last step of the setter pattern shared by every editable field: the PropertyModified
        ' hook runs after the new value and all modified flags are in place.
        Me.PropertyModified("SMSSendResultCode", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SMSSendResultCode_Label As String
    Get
      Dim LabelDsc As String = ""
      ' UserGetLabelDsc fills LabelDsc and returns True when a user label exists. Otherwise the
      ' language string keyed by the field name is used, with a readable English fallback.
      If Not UserGetLabelDsc("SMSSendResultCode", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("SMSSendResultCode", "SMSSend Result Code")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SMSSendResultCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SMSSendResultCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Example: in View mode, a result code of 0 (including the 0 returned when no model is
            ' loaded) hides the field, while 3 shows it. In edit mode, 0 is still shown.
            If SMSSendResultCode = 0 Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SMSSendResultCode_ToolTip As String
    Get
      Dim Tip As String = UserDefinedToolTip("SMSSendResultCode")
      If Tip = "" Then
        Tip = XperiosLanguage.GetLanguageString("SMSSendResultCode_ToolTip", "Enter SMSSend Result Code")
      End If
      Return Tip
    End Get
  End Property

  <VSEditor("tblContactActivity", "Subject", MaxLength:=150)>
  Public Property Subject As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Subject Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.Subject
      Else
        ' Without a model the subject is Nothing, which the visibility rule treats as empty.
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Unlike the value-type setters, this setter also ignores Nothing, so a bound control cannot
      ' clear the model's subject to Nothing. An empty string is still accepted.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.Subject
        If Me.ChangePropertyValue(ItemModel.Subject, value, "Subject") Then
          RaisePropertyChanged("Subject")
        End If
        DirectCast(ItemModel, BaseModel).MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        Me.PropertyModified("Subject", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property Subject_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("Subject", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property Subject_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Subject")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' VB string equality treats Nothing as equal to "", so both a missing and a blank
            ' subject hide the field in View mode.
            If Subject = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property Subject_ToolTip As String
    Get
      Dim Tip As String = UserDefinedToolTip("Subject")
      If Tip = "" Then
        Tip = XperiosLanguage.GetLanguageString("Subject_ToolTip", "Enter Subject")
      End If
      Return Tip
    End Get
  End Property

  <VSEditor("tblContactActivity", "SubstitutionTags", MaxLength:=10000)>
  Public Property SubstitutionTags As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SubstitutionTags Value)"
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.SubstitutionTags
      Else
        Return Nothing
      End If
    End Get
    Set(value As String)
      ' Same guard as Subject: a Nothing assignment or a missing model leaves the tags unchanged.
      If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.SubstitutionTags
        If Me.ChangePropertyValue(ItemModel.SubstitutionTags, value, "SubstitutionTags") Then
          RaisePropertyChanged("SubstitutionTags")
        End If
        DirectCast(ItemModel, BaseModel).MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        Me.PropertyModified("SubstitutionTags", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property SubstitutionTags_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("SubstitutionTags", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property SubstitutionTags_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("SubstitutionTags")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' As with Subject, Nothing and blank tags both count as empty here.
            If SubstitutionTags = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property SubstitutionTags_ToolTip As String
    Get
      Dim Tip As String = UserDefinedToolTip("SubstitutionTags")
      If Tip = "" Then
        Tip = XperiosLanguage.GetLanguageString("SubstitutionTags_ToolTip", "Enter Substitution Tags")
      End If
      Return Tip
    End Get
  End Property

  <VSEditor("tblContactActivity", "UserID")>
  Public Property UserID As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ElseIf ItemModel IsNot Nothing Then
        Return ItemModel.UserID
      Else
        ' Return Nothing in a Guid getter yields the Guid default value, not a null reference.
        Return Nothing
      End If
    End Get
    Set(value As Guid)
      If ItemModel IsNot Nothing Then
        Dim OldValue = ItemModel.UserID
        If Me.ChangePropertyValue(ItemModel.UserID, value, "UserID") Then
          RaisePropertyChanged("UserID")
          ' Also notifies the lookup-bound property that is keyed by UserID, so views showing the
          ' linked record refresh together with the raw ID.
          RaisePropertyChanged("UserID_UserIDLK")
        End If
        DirectCast(ItemModel, BaseModel).MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Modified = True
        Me.PropertyModified("UserID", OldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property UserID_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("UserID", "User ID")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Unlike most fields here, UserID has no View-mode emptiness rule, so it is shown unless
          ' user code hides it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property UserID_ToolTip As String
    Get
      Dim Tip As String = UserDefinedToolTip("UserID")
      If Tip = "" Then
        Tip = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
      End If
      Return Tip
    End Get
  End Property

  ''' <summary>
  ''' Plain wrapper over the backing field. The constructor always assigns a new collection, which
  ''' the Current property below relies on.
  ''' </summary>
  Public Property ContactActivityAttachmentViewModelCollection As ContactActivityAttachmentViewModelCollection
    Get
      Return _ContactActivityAttachmentViewModelCollection
    End Get
    Set(value As ContactActivityAttachmentViewModelCollection)
      _ContactActivityAttachmentViewModelCollection = value
    End Set
  End Property

  Public Property CurrentContactActivityAttachmentViewModel As ContactActivityAttachmentViewModel
    Get
      ' The current attachment is not stored here. It is the collection's CurrentListViewModel, so
      ' selection changes made through the collection are seen by this property too.
      Return Me.ContactActivityAttachmentViewModelCollection.CurrentListViewModel
    End Get
    Set(value As ContactActivityAttachmentViewModel)
      ' Writes the selection into the collection and raises this property's own name, because
      ' ChangePropertyValue is given no property name.
      If Me.ChangePropertyValue(Me.ContactActivityAttachmentViewModelCollection.CurrentListViewModel, value, "") Then
        RaisePropertyChanged("CurrentContactActivityAttachmentViewModel")
      End If
    End Set
  End Property

  Public Property ContactActivityItemViewModelCollection As ContactActivityItemViewModelCollection
    Get
      Return _ContactActivityItemViewModelCollection
    End Get
    Set(value As ContactActivityItemViewModelCollection)
      _ContactActivityItemViewModelCollection = value
    End Set
  End Property

  Public Property CurrentContactActivityItemViewModel As ContactActivityItemViewModel
    Get
      ' Same delegation as the attachment selection: reads and writes go to the item collection's
      ' current record.
      Return Me.ContactActivityItemViewModelCollection.CurrentListViewModel
    End Get
    Set(value As ContactActivityItemViewModel)
      If Me.ChangePropertyValue(Me.ContactActivityItemViewModelCollection.CurrentListViewModel, value, "") Then
        RaisePropertyChanged("CurrentContactActivityItemViewModel")
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
    Get
      ' The root is reached through the parent collection. A detached view model built without a
      ' parent has no root, and its child collections are then built with Nothing.
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.RootViewModel
      End If
    End Get
  End Property

#Region "Constructors"

  ''' <summary>
  ''' Order matters: the common properties are set first, then the view model is attached, then
  ''' child collections are built, and InitialiseViewModel runs last, once all state is in place.
  ''' </summary>
  Public Sub New(ParentCollection As ContactActivityViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    MyBase.New()

    'copy common properties
    Me.ParentListCollection = ParentCollection
    ' The null-conditional lets a view model be built without a parent collection, but only when
    ' Attach is False. Attaching dereferences the parent collection below.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel

    'add ourselves to the parent collection if required
    If Attach Then
      ' Attaching puts this view model into the parent's VmList, which is what lets the setters
      ' flag ParentCollection.Modified and lets the collection list it.
      Me.ParentCollection.VmList.Add(Me)
    End If

    'define the item type description as user defined
    ItemTypeDsc = "ContactActivitys"

#Region "Collections Constuctors"

    'create the default view model collections
    Me.ContactActivityItemViewModelCollection = New ContactActivityItemViewModelCollection(RootViewModel, Me, True)
    ' Both child collections receive the root, this view model as parent and True, and are created
    ' before InitialiseViewModel, so initialisation can already use them.
    Me.ContactActivityAttachmentViewModelCollection = New ContactActivityAttachmentViewModelCollection(RootViewModel, Me, True)

#End Region

    'initialise the view model
    InitialiseViewModel()
  End Sub

#End Region

#Region "ContactActivityItemCollection Methods and Properties"

  ''' <summary>
  ''' Requires ItemModel: the model creates the child record, and the view model wraps it.
  ''' </summary>
  Public Function AddContactActivityItem() As ContactActivityItemViewModel
    Dim NewModel = ItemModel.AddContactActivityItem()
    ' Passing True attaches the new view model, so its constructor adds it to the item
    ' collection's VmList before the refresh below.
    Dim NewVM As New ContactActivityItemViewModel(Me.ContactActivityItemViewModelCollection, True, NewModel, Nothing, False)

    'mark this as modified
    Me.Modified = True

    ' The refresh runs after the new view model is in the list, so setting the last record as
    ' current can select it.
    Me.ContactActivityItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)

    Return NewVM

  End Function

#End Region

#Region "ContactActivityAttachmentCollection Methods and Properties"

  ''' <summary>
  ''' Mirrors AddContactActivityItem for attachments: model first, then an attached view model, then
  ''' this record is flagged as modified and the list is refreshed with the last record made
  ''' current.
  ''' </summary>
  Public Function AddContactActivityAttachment() As ContactActivityAttachmentViewModel
    Dim NewModel = ItemModel.AddContactActivityAttachment()
    Dim NewVM As New ContactActivityAttachmentViewModel(Me.ContactActivityAttachmentViewModelCollection, True, NewModel, Nothing, False)

    'mark this as modified
    Me.Modified = True

    Me.ContactActivityAttachmentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)

    Return NewVM

  End Function

#End Region


  Public Property CampaignStageLK As List(Of LKCampaignStageViewModel)
    Get
      ' When a parent collection exists, its shared lookup list is returned and the local field is
      ' ignored.
      If Me.ParentCollection IsNot Nothing Then
        Return Me.ParentCollection.CampaignStageLK
      Else
        Return m_CampaignStageLK
      End If
    End Get
    Set(value As List(Of LKCampaignStageViewModel))
      If Me.ChangePropertyValue(m_CampaignStageLK, value, "") Then
        RaisePropertyChanged("CampaignStage")
      End If
    End Set
  End Property

  Public ReadOnly Property AvailableCampaignStageLK As List(Of LKCampaignStageViewModel)
    Get
      ' Lookup values given by GetAvailableLK take priority and are returned as a new list.
      ' Otherwise the full campaign stage list is filtered for the "CampaignStage" field. With
      ' neither source, Nothing is returned.
      Dim LKList = Me.GetAvailableLK(Of LKCampaignStageViewModel)()
      If LKList IsNot Nothing Then
        Return LKList.ToList
      ElseIf CampaignStageLK IsNot Nothing Then
        Return Me.FilterLookup(Of LKCampaignStageViewModel)("CampaignStage", CampaignStageLK)
      Else
        Return Nothing
      End If
    End Get
  End Property

  <VSEditor("tblCampaignStage", "CampaignStageDsc", MaxLength:=100)>
  Public ReadOnly Property CampaignStage_CampaignStageDsc As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(CampaignStageDsc Value)"
      Else
        ' Null-conditional access: with no matching campaign stage lookup, the description is
        ' Nothing, which hides it in View mode.
        Return CampaignStage_CampaignStageLK?.CampaignStageDsc
      End If
    End Get
  End Property

  Public ReadOnly Property CampaignStage_CampaignStageDsc_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("CampaignStage_CampaignStageDsc", LabelDsc) Then
        ' The user override is keyed by the prefixed name, while the language string uses the bare
        ' column name, so the same text can be shared with the campaign stage screens.
        LabelDsc = XperiosLanguage.GetLanguageString("CampaignStageDsc", "Campaign Stage")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property CampaignStage_CampaignStageDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CampaignStage_CampaignStageDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If CampaignStage_CampaignStageDsc = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblCampaignStage", "Campaign")>
  Public ReadOnly Property CampaignStage_Campaign As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        ' The lookup is read once into a local, so it is resolved only a single time for the null
        ' check and the field read.
        Dim LK = CampaignStage_CampaignStageLK
        If LK Is Nothing Then
          Return Nothing
        Else
          Return LK.Campaign
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property CampaignStage_Campaign_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("CampaignStage_Campaign", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Campaign", "Campaign")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property CampaignStage_Campaign_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CampaignStage_Campaign")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' The campaign link is never hidden by an emptiness rule; only user code can hide it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblCampaignStage", "CampaignStageDate")>
  Public ReadOnly Property CampaignStage_CampaignStageDate As Date
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      Else
        Dim LK = CampaignStage_CampaignStageLK
        If LK Is Nothing Then
          ' Date.MinValue marks a missing lookup. The visibility rule below tests for exactly this
          ' value.
          Return Date.MinValue
        Else
          Return LK.CampaignStageDate
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property CampaignStage_CampaignStageDate_Formatted As String
    Get
      Dim FormattedValue As String = ""
      If Not UserGetFormattedValue("CampaignStage_CampaignStageDate", FormattedValue) Then
        ' When user code gives no formatted value, the date is written as two-digit day,
        ' abbreviated month and two-digit year in the current UI culture, so month names follow
        ' the user's language. A missing lookup is still formatted from Date.MinValue, not left
        ' blank.
        FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CampaignStage_CampaignStageDate)
      End If
      Return FormattedValue
    End Get
  End Property

  Public ReadOnly Property CampaignStage_CampaignStageDate_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("CampaignStage_CampaignStageDate", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("CampaignStageDate", "Campaign Stage Date")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property CampaignStage_CampaignStageDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CampaignStage_CampaignStageDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a missing campaign stage hides the date, because the getter then
            ' returns Date.MinValue.
            If CampaignStage_CampaignStageDate = Date.MinValue Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  Public ReadOnly Property CampaignStage_Archive_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("CampaignStage_Archive", LabelDsc) Then
        ' Like the other lookup labels, the language key is the bare column name, while the user
        ' override uses the prefixed name.
        LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property CampaignStage_Archive_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CampaignStage_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' Archive is shown unless user code hides it.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "ContactName", MaxLength:=100)>
  Public ReadOnly Property UserID_ContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ContactName Value)"
      Else
        ' The contact fields below all read from the same UserID_ContactLK lookup. Each returns
        ' Nothing when no contact matches, which the View-mode rules treat as empty.
        Return UserID_ContactLK?.ContactName
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_ContactName_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID_ContactName", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_ContactName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID_ContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Both a missing contact and a blank name hide the field in View mode.
            If UserID_ContactName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Individual")>
  Public ReadOnly Property UserID_Individual As Boolean
    Get
      ' The boolean has no separate "missing" value: design mode and a missing contact both return
      ' False, the same as a contact that is not an individual.
      If Bootstrapper.IsDesignMode Then
        Return False
      Else
        Dim LK = UserID_ContactLK
        If LK Is Nothing Then
          Return False
        Else
          Return LK.Individual
        End If
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_Individual_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID_Individual", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Individual_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID_Individual")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          ' A False value is shown like any other; only user code can hide this field.
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "Title", MaxLength:=10)>
  Public ReadOnly Property UserID_Title As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      Else
        ' Title returns Nothing when no contact matches, so its visibility rule hides it in View
        ' mode.
        Return UserID_ContactLK?.Title
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_Title_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID_Title", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_Title_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Example: in View mode, a contact with no title hides the field, while one with a
            ' title shows it.
            If UserID_Title = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "FirstName", MaxLength:=30)>
  Public ReadOnly Property UserID_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      Else
        ' Same null-conditional read as the other contact fields.
        Return UserID_ContactLK?.FirstName
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_FirstName_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID_FirstName", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_FirstName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If UserID_FirstName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "MiddleName", MaxLength:=30)>
  Public ReadOnly Property UserID_MiddleName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(MiddleName Value)"
      Else
        ' MiddleName is often blank, and the View-mode rule below then hides it.
        Return UserID_ContactLK?.MiddleName
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_MiddleName_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID_MiddleName", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_MiddleName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID_MiddleName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If UserID_MiddleName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "LastName", MaxLength:=30)>
  Public ReadOnly Property UserID_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      Else
        ' Nothing when no contact lookup matches.
        Return UserID_ContactLK?.LastName
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_LastName_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID_LastName", LabelDsc) Then
        LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return LabelDsc
    End Get
  End Property

  Public ReadOnly Property UserID_LastName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("UserID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If UserID_LastName = "" Then
              Return False
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property

  <VSEditor("tblContact", "KnownAs", MaxLength:=100)>
  Public ReadOnly Property UserID_KnownAs As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(KnownAs Value)"
      Else
        ' KnownAs follows the same lookup read. Its label below also uses the bare column name for
        ' the language key.
        Return UserID_ContactLK?.KnownAs
      End If
    End Get
  End Property

  Public ReadOnly Property UserID_KnownAs_Label As String
    Get
      Dim LabelDsc As String = ""
      If Not UserGetLabelDsc("UserID_KnownAs", LabelDsc) Then
        ' Falls back to the shared KnownAs language string when user code supplies no label.
        LabelDsc = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
      End If
      Return LabelDsc
    End Get
  End Property

End Class
