' A view model for one row that links an exam session to a subject, wrapping an
' ExamSessionSubjectModel that holds three Guid keys: the row's own key, the session and the
' subject. Each key setter writes into the model, raises a change notification when the value
' differs, and flags the model, this item and, when attached, the owning collection as modified.
' Session and subject lookup lists come from the owning collection when there is one, and
' otherwise from this item's own fields, which LoadLookups fills. From these lists,
' ExamSession_ExamSessionLK and Subject_SubjectLK resolve and cache the entry that matches each
' key. A long run of read-only properties exposes that entry's fields, each with a label,
' visibility and sometimes formatting, and each consults user overrides in the base class first.
' GetItem fetches the record through ExamSessionSubjectProxy and Save writes it back; ItemModel
' must be set, by GetItem or the design-mode factory, before any key setter runs.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

' ExamSessionSubject class
Public Class ExamSessionSubjectViewModel
  Inherits ListModifyItemBaseViewModel

#Region "Attached Collections Header"
  ''' <summary>
  ''' The collection that owns this item. It supplies the shared lookup lists and the parent
  ''' record card. While it is set, the item reads its lists from it rather than from its own
  ''' fields.
  ''' </summary>
  Private m_ParentCollection As ExamSessionSubjectViewModelCollection

  ''' <summary>
  ''' Setting the collection also hands it to the base ParentListCollection, but only when
  ''' ChangePropertyValue reports a change.
  ''' </summary>
  Public Overloads Property ParentCollection() As ExamSessionSubjectViewModelCollection
    Get
      ' Returns the field directly and never falls back to the base ParentListCollection. An item
      ' built with Nothing here reads its lookup lists from its own fields and reports no record
      ' card or container.
      Return m_ParentCollection
    End Get
    Set(ByVal value As ExamSessionSubjectViewModelCollection)
      ' The key setters pass their own property name to ChangePropertyValue, but this call passes
      ' an empty name. The ParentCollection notification therefore comes from the explicit
      ' RaisePropertyChanged on the next line. Assigning the collection it already holds reports
      ' no change, so neither the notification nor the base assignment runs again.
      If MyBase.ChangePropertyValue(Of ExamSessionSubjectViewModelCollection)(m_ParentCollection, value, String.Empty) = True Then
        RaisePropertyChanged(NameOf(ParentCollection))
        ' The base receives the same object, so base-class code that works through
        ' ParentListCollection sees the same owner. Setting ParentCollection to Nothing after it
        ' held a collection clears the base property as well.
        MyBase.ParentListCollection = value
      End If
    End Set
  End Property
#End Region

  ''' <summary>
  ''' Typed view of ItemModelBase. The DirectCast throws if the base holds a model of another
  ''' type.
  ''' </summary>
  Public Overloads Property ItemModel() As ExamSessionSubjectModel
    Get
      ' If ItemModelBase is Nothing, the cast yields Nothing rather than throwing. The key getters
      ' test for that case and read a missing model as an unset key.
      Return DirectCast(MyBase.ItemModelBase, ExamSessionSubjectModel)
    End Get
    Set(ByVal value As ExamSessionSubjectModel)
      ' No notification is raised in this setter. GetItem follows its own assignment with a
      ' blank-name RaisePropertyChanged, so bindings refresh after a fetch.
      MyBase.ItemModelBase = value
    End Set
  End Property

#Region " Model Properties for ExamSessionSubject "
      <VSEditor("tblExamSessionSubject", "ExamSessionSubject")> _
      Public Overloads Property ExamSessionSubject() As System.Guid
          Get
              ' Design mode gets an empty Guid, so designers render without a model.
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              If ItemModel IsNot Nothing Then
                  ' Reads through to the model on every call. No copy of the key is held in this
                  ' view model, so a change made directly on the model shows here on the next
                  ' read.
                  Return ItemModel.ExamSessionSubject
              End If
              ' Nothing for a Guid is Guid.Empty, so a missing model reads the same as an unset
              ' key.
              Return Nothing
          End Get
          Set(ByVal value As System.Guid)
              ' The old value is read before ChangePropertyValue, so PropertyModified receives
              ' what the field held before the assignment. The setter reads ItemModel directly,
              ' so ItemModel must be set before any assignment.
              Dim oldvalue As System.Guid = ItemModel.ExamSessionSubject
              Dim changed As Boolean = False
              ' changed decides only whether PropertyChanged is raised. The flagging and
              ' PropertyModified steps below run whether or not the value differed.
              changed = ChangePropertyValue(ItemModel.ExamSessionSubject, value, NameOf(ExamSessionSubject))
              If changed = True Then RaisePropertyChanged(NameOf(ExamSessionSubject))
              ' The model and this view model are flagged as modified on every assignment, even
              ' when changed is False because the value is the same.
              ItemModel.MarkAsModified()
              ' Only an attached item marks its collection. A detached item carries the flag
              ' alone.
              If Me.Attached Then ParentCollection.Modified = True
              MyBase.Modified = True
              ' Example: setting the key from G1 to G2 passes G1 here, although the model already
              ' holds G2 by this point. The final True argument goes to the base class unchanged.
              PropertyModified(Of System.Guid)(NameOf(ExamSessionSubject), oldvalue, True)
          End Set
      End Property
      Public ReadOnly Property ExamSessionSubject_Label As String
          Get
              ' result starts empty and is passed to UserGetLabelDsc. When that call returns True,
              ' whatever it left in result is returned as the label.
              Dim result As String = ""
              ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise the text
              ' is looked up under the property name, with the given default.
              If MyBase.UserGetLabelDsc(NameOf(ExamSessionSubject), result) = False Then
                  ' The property name is the text key, and the spaced English phrase is the
                  ' default used when GetTextString has no entry for that key.
                  result = ViewModels.EnsembleViewModel.GetTextString(NameOf(ExamSessionSubject),"Exam Session Subject")
              End If
              Return result
          End Get
      End Property
    Public ReadOnly Property ExamSessionSubject_Visible() As Boolean
      Get
        ' Undefined and NotVisible both hide the field. Smart shows a key field in every view
        ' mode, since key fields have no empty-value rule. An enum value not listed falls
        ' through to the final Return False.
        Select Case Me.UserCodeCheckVisibility(NameOf(ExamSessionSubject))
          Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Smart
            Select Case MyBase.ViewMode
              Case TortenixCoreEnums.ViewModeEnum.View
                Return True
            End Select
            Return True
        End Select
        Return False
      End Get
    End Property
    Public ReadOnly Property ExamSessionSubject_ToolTip() As String
      Get
        ' UserDefinedToolTip is asked with the property name, the same key the label and
        ' visibility use. A single name therefore ties together all the user overrides for one
        ' field.
        Dim result As String = MyBase.UserDefinedToolTip(NameOf(ExamSessionSubject))
        ' Text from UserDefinedToolTip wins. An empty result falls back to the fixed prompt.
        If result = String.Empty Then result = "Enter ExamSessionSubject"
        Return result
      End Get
    End Property
      <VSEditor("tblExamSessionSubject", "ExamSession")> _
      Public Overloads Property ExamSession() As System.Guid
          Get
              ' Follows the same design-mode and missing-model rules as ExamSessionSubject.
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              If ItemModel IsNot Nothing Then
                  Return ItemModel.ExamSession
              End If
              Return Nothing
          End Get
          Set(ByVal value As System.Guid)
              ' As in the other key setters, ItemModel is dereferenced before anything else.
              ' Assigning ExamSession on an item with no model fails at this point, before any
              ' flag is set.
              Dim oldvalue As System.Guid = ItemModel.ExamSession
              Dim changed As Boolean = False
              ' ExamSession_ExamSessionLK compares the ID of its cached entry with this value.
              ' Storing a different key here makes the next read of that property search the
              ' session list again.
              changed = ChangePropertyValue(ItemModel.ExamSession, value, NameOf(ExamSession))
              ' Only ExamSession is named in this notification. The derived ExamSession_ detail
              ' properties pick up the new key the next time they are read.
              If changed = True Then RaisePropertyChanged(NameOf(ExamSession))
              ItemModel.MarkAsModified()
              If Me.Attached Then ParentCollection.Modified = True
              ' The base Modified flag is set on this item even when it is attached, alongside the
              ' collection flag on the line above.
              MyBase.Modified = True
              PropertyModified(Of System.Guid)(NameOf(ExamSession), oldvalue, True)
          End Set
      End Property
      Public ReadOnly Property ExamSession_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession), result) = False Then
                  ' The label key is the property name and the default is "Exam Session". The
                  ' ExamSession_ExamSessionDsc label uses the same default text under a different
                  ' key.
                  result = ViewModels.EnsembleViewModel.GetTextString(NameOf(ExamSession),"Exam Session")
              End If
              Return result
          End Get
      End Property
    Public ReadOnly Property ExamSession_Visible() As Boolean
      Get
        ' Under Smart the session key is shown in every view mode, by the same rule that applies
        ' to the row's own key.
        Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession))
          Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Smart
            Select Case MyBase.ViewMode
              Case TortenixCoreEnums.ViewModeEnum.View
                Return True
            End Select
            Return True
        End Select
        Return False
      End Get
    End Property
    Public ReadOnly Property ExamSession_ToolTip() As String
      Get
        ' Falls back to a fixed English prompt when the user hook gives nothing. The prompt is not
        ' passed through GetTextString the way the labels are.
        Dim result As String = MyBase.UserDefinedToolTip(NameOf(ExamSession))
        If result = String.Empty Then result = "Enter ExamSession"
        Return result
      End Get
    End Property
      <VSEditor("tblExamSessionSubject", "Subject")> _
      Public Overloads Property Subject() As System.Guid
          Get
              ' Design mode reads an empty Guid, so the subject fields bind in the designer
              ' without a model.
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              If ItemModel IsNot Nothing Then
                  Return ItemModel.Subject
              End If
              Return Nothing
          End Get
          Set(ByVal value As System.Guid)
              Dim oldvalue As System.Guid = ItemModel.Subject
              Dim changed As Boolean = False
              ' Subject_SubjectLK compares the ID of its cached entry with this value. A new
              ' subject key here makes that property rescan the subject list on its next read.
              changed = ChangePropertyValue(ItemModel.Subject, value, NameOf(Subject))
              If changed = True Then RaisePropertyChanged(NameOf(Subject))
              ItemModel.MarkAsModified()
              ' A detached item skips this line and carries its modified state only in the flags
              ' set on the lines around it.
              If Me.Attached Then ParentCollection.Modified = True
              MyBase.Modified = True
              ' Receives the subject key as it was before the assignment, read at the top of the
              ' setter.
              PropertyModified(Of System.Guid)(NameOf(Subject), oldvalue, True)
          End Set
      End Property
      Public ReadOnly Property Subject_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(Subject), result) = False Then
                  ' The default label "Subject" is also the default for Subject_SubjectDsc_Label,
                  ' under a different text key.
                  result = ViewModels.EnsembleViewModel.GetTextString(NameOf(Subject),"Subject")
              End If
              Return result
          End Get
      End Property
    Public ReadOnly Property Subject_Visible() As Boolean
      Get
        ' Visibility is decided per property name, so a user hook can hide the Subject key while
        ' still showing Subject_SubjectDsc.
        Select Case Me.UserCodeCheckVisibility(NameOf(Subject))
          Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.Visible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.Smart
            Select Case MyBase.ViewMode
              Case TortenixCoreEnums.ViewModeEnum.View
                Return True
            End Select
            Return True
        End Select
        Return False
      End Get
    End Property
    Public ReadOnly Property Subject_ToolTip() As String
      Get
        Dim result As String = MyBase.UserDefinedToolTip(NameOf(Subject))
        ' As with the other keys, the prompt text is built from the property name and is not
        ' localised here.
        If result = String.Empty Then result = "Enter Subject"
        Return result
      End Get
    End Property
#End Region

#Region " Form Sizing "
      Public ReadOnly Property FormWidth() As Integer
          Get
              ' A user value of zero or less means no override, so the form opens at 800 by 300.
              If MyBase.UserGetFormWidth > 0 Then
                  ' UserGetFormWidth is read twice: once to test it and once to return it. Any
                  ' positive value, however small, overrides the default of 800.
                  Return MyBase.UserGetFormWidth
              End If
              Return 800
          End Get
      End Property
      Public ReadOnly Property FormHeight() As Integer
          Get
              ' Example: a user height of 450 is returned as 450, while 0 or -1 fall through to
              ' the default of 300.
              If MyBase.UserGetFormHeight > 0 Then
                  Return MyBase.UserGetFormHeight
              End If
              Return 300
          End Get
      End Property
#End Region

  Public ReadOnly Property ParentRecordCardViewModel() As IRecordCardBaseViewModel
    Get
      ' A detached item has no collection, and so no record card or container.
      If Me.ParentCollection Is Nothing Then Return Nothing
      ' Forwards on every read, so the result follows whatever record card the collection holds at
      ' that moment.
      Return Me.ParentCollection.ParentRecordCardViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
    Get
      If Me.ParentCollection Is Nothing Then Return Nothing
      ' Forwards to the collection on each read, in the same way as ParentRecordCardViewModel.
      Return Me.ParentCollection.ParentContainerViewModel
    End Get
  End Property

#Region "CustomCode"
  Public Sub New(ByVal ParentCollection As ExamSessionSubjectViewModelCollection, ByVal Attach As Boolean)
    ' ParentCollection is set first because the Attach branch adds this item to that
    ' collection's vmList. With Attach True the collection must not be Nothing.
    ' ViewModelInitialisation runs once the item is in place.
    Me.ParentCollection = ParentCollection
    ' Attached is stored before the item joins vmList. The key setters and the linked-entry
    ' setters test it later to decide whether the collection or the item carries the modified
    ' flag.
    Me.Attached = Attach
    If Attach = True Then
      ' With Attach False the collection is still recorded. Such an item reads the collection's
      ' lookup lists and record card, yet it is not in vmList and does not flag the collection
      ' when edited.
      Me.ParentCollection.vmList.Add(Me)
    End If
    ViewModelInitialisation()
  End Sub


  Private Sub ViewModelInitialisation()
    ' Each new instance starts on the first tab.
    MyBase.SelectedTabIndex = 0
    ' Every instance gets the same type description string, whether or not it is attached.
    MyBase.ItemTypeDsc = "ExamSessionSubjects"
    ' The menu toolbar is not built in design mode.
    If Bootstrapper.isDesignMode = False Then
      ' Runs after ItemTypeDsc is set, so base code that reads the type description while building
      ' the toolbar sees the value assigned just above.
      MyBase.DefineMenuToolBar()
    End If
  End Sub

#End Region

#Region "Populate Lists For Linked Tables"


  ''' <summary>
  ''' GetItem calls this after assigning the fetched model. With this body empty, the lookup lists
  ''' come only from LoadLookups.
  ''' </summary>
  Protected Overrides Sub LoadLinkedTables()
    'Load the lists for the Linked Tables
  End Sub

  ''' <summary>
  ''' Loads the session list and then the subject list, one proxy call each, and always returns
  ''' True. A failed reply for either list is absorbed into an empty list.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' The flag is set before the first await, so a second call made while the proxies are still
    ' running returns True at once, before the lists are filled. It also stays True after a
    ' failed reply, so this instance never asks for its lookups again.
    If Me.LookupsLoaded = True Then Return True
    Me.LookupsLoaded = True

    ' A new proxy is created on every call that gets past the flag, and no proxy is kept between
    ' calls.
    Dim examSessionProxy As New ExamSessionProxy
    ' ConfigureAwait(False) means the code after each await is not tied to the caller's
    ' synchronisation context. The list assignments and property-change notifications below may
    ' therefore run on a pool thread.
    Dim examSessionReply As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await examSessionProxy.ExamSessionLookupAsync("", False).ConfigureAwait(False)
    ' Each session model in the reply is wrapped, in reply order, in a new LKExamSessionViewModel
    ' whose LKExamSessionModel is that model.
    Dim examSessionList As New List(Of LKExamSessionViewModel)
    If examSessionReply.Success = True Then
      ' ModelList is enumerated only when the reply reports success, so a failed reply's list is
      ' never touched.
      For Each model As LKExamSessionModel In examSessionReply.ModelList
        Dim lk As New LKExamSessionViewModel
        lk.LKExamSessionModel = model
        examSessionList.Add(lk)
      Next
      ' A successful reply with no models still gives an empty list rather than Nothing.
      ' AvailableExamSessionLK then returns an empty list for a detached item instead of Nothing.
      Me.ExamSessionLK = examSessionList
    Else
      ' A failed reply also gives an empty list. A detached item's ExamSession_ExamSessionLK
      ' therefore passes its Nothing checks, scans no entries and resolves to Nothing.
      Me.ExamSessionLK = New List(Of LKExamSessionViewModel)
    End If
    ' AvailableExamSessionLK builds a new filtered list on each read, so this notification makes
    ' bound pickers fetch the refreshed entries.
    RaisePropertyChanged(NameOf(AvailableExamSessionLK))
    ' The display name is notified so that a selected session already stored in ExamSession is
    ' resolved again against the new list.
    RaisePropertyChanged(NameOf(ExamSession_DisplayName))
    RaisePropertyChanged(NameOf(ExamSession_DisplayName))

    ' If either proxy call throws, the exception leaves this method with LookupsLoaded still True.
    ' Any list not yet assigned keeps its previous value, and a later call returns True without
    ' retrying.
    Dim subjectProxy As New SubjectProxy
    ' The subject lookup follows the same rules as the session lookup above.
    Dim subjectReply As ServerLKModelListReplyContext(Of LKSubjectModel) = Await subjectProxy.SubjectLookupAsync("", False).ConfigureAwait(False)
    Dim subjectList As New List(Of LKSubjectViewModel)
    If subjectReply.Success = True Then
      ' Subject models are wrapped one to one in new LKSubjectViewModel instances, keeping reply
      ' order.
      For Each model As LKSubjectModel In subjectReply.ModelList
        Dim lk As New LKSubjectViewModel
        lk.LKSubjectModel = model
        subjectList.Add(lk)
      Next
      ' As with sessions, an empty successful reply stores an empty list rather than Nothing.
      Me.SubjectLK = subjectList
    Else
      ' A failed subject reply stores an empty list. The session list already assigned above is
      ' kept, so one lookup can succeed while the other is empty.
      Me.SubjectLK = New List(Of LKSubjectViewModel)
    End If
    ' Tells bindings to re-read the subject pick list, which AvailableSubjectLK rebuilds from
    ' SubjectLK on each read.
    RaisePropertyChanged(NameOf(AvailableSubjectLK))
    ' The subject display name is notified so that an existing Subject key resolves against the
    ' new entries.
    RaisePropertyChanged(NameOf(Subject_DisplayName))
    RaisePropertyChanged(NameOf(Subject_DisplayName))

    Return True
  End Function

#End Region

#Region "Linked-List ExamSessionLK"


  Public Property ExamSessionLK() As List(Of LKExamSessionViewModel)
    Get
      ' While the item belongs to a collection, this getter returns the collection's shared
      ' list. A value assigned to ExamSessionLK is stored in m_ExamSessionLK but is not returned
      ' here. Only a detached item reads its own field.
      If Me.ParentCollection IsNot Nothing Then
        ' The collection's list is returned as is, with no copy made, so every attached item
        ' shares one list instance for reads.
        Return Me.ParentCollection.ExamSessionLK
      End If
      Return m_ExamSessionLK
    End Get
    Set(value As List(Of LKExamSessionViewModel))
      ' ChangePropertyValue gets no property name here. The ExamSession notification makes
      ' bindings on the selected value resolve again against the new list.
      If Me.ChangePropertyValue(Of List(Of LKExamSessionViewModel))(m_ExamSessionLK, value, String.Empty) = True Then
        ' Nothing is raised for ExamSessionLK itself. Bindings on the lookup list refresh through
        ' the AvailableExamSessionLK notification that LoadLookups raises.
        RaisePropertyChanged(NameOf(ExamSession))
      End If
    End Set
  End Property


  ''' <summary>
  ''' A list from GetAvailableLK takes priority and is copied. Otherwise archived entries are left
  ''' out. Every call builds a new list, and Nothing means neither source exists. An archived
  ''' session that is already selected still resolves through ExamSessionLK for display, but it
  ''' cannot be picked from this list.
  ''' </summary>
  Public ReadOnly Property AvailableExamSessionLK() As List(Of LKExamSessionViewModel)
    Get
      ' The base GetAvailableLK is consulted first, with the session entry type as its argument.
      Dim result = GetAvailableLK(Of LKExamSessionViewModel)()
      If result IsNot Nothing Then
        ' ToList makes a new list, so callers that add to or remove from the result do not alter
        ' the list GetAvailableLK returned.
        Return result.ToList
      End If
      If ExamSessionLK IsNot Nothing Then
        ' Example: with entries A (Archive False), B (Archive True) and C (Archive False), the
        ' result is A then C, in source order.
        Return (From x In ExamSessionLK Where (x.Archive = False)).ToList
      End If
      ' Nothing is returned only when the base gives no list and ExamSessionLK is Nothing as well.
      ' Before LoadLookups has run, that is the case for a detached item.
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Written by the ExamSessionLK setter whether or not the item belongs to a collection, but read
  ''' back only while ParentCollection is Nothing.
  ''' </summary>
  Private m_ExamSessionLK As List(Of LKExamSessionViewModel)

#End Region

#Region "Linked-List SubjectLK"


  Public Property SubjectLK() As List(Of LKSubjectViewModel)
    Get
      ' As with ExamSessionLK, an item in a collection reads the collection's shared subject
      ' list, and only a detached item uses m_SubjectLK.
      If Me.ParentCollection IsNot Nothing Then
        ' Returns the collection's own list instance, so attached items share one subject list.
        Return Me.ParentCollection.SubjectLK
      End If
      Return m_SubjectLK
    End Get
    Set(value As List(Of LKSubjectViewModel))
      ' As for sessions, the name argument is empty and the Subject key is notified instead, so
      ' bindings on the selected subject resolve again against the new list.
      If Me.ChangePropertyValue(Of List(Of LKSubjectViewModel))(m_SubjectLK, value, String.Empty) = True Then
        RaisePropertyChanged(NameOf(Subject))
      End If
    End Set
  End Property


  ''' <summary>
  ''' A list from GetAvailableLK takes priority and is copied. Otherwise archived subjects are
  ''' left out, and Nothing means no list exists.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK() As List(Of LKSubjectViewModel)
    Get
      ' The base hook is asked first with the subject entry type.
      Dim result = GetAvailableLK(Of LKSubjectViewModel)()
      If result IsNot Nothing Then
        Return result.ToList
      End If
      If SubjectLK IsNot Nothing Then
        ' Example: subjects X (Archive False) and Y (Archive True) give a list holding only X. A
        ' row that already points at Y still shows Y's details through Subject_SubjectLK.
        Return (From x In SubjectLK Where (x.Archive = False)).ToList
      End If
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' The detached item's subject list, filled by LoadLookups. Attached items write to it too, but
  ''' never read it back.
  ''' </summary>
  Private m_SubjectLK As List(Of LKSubjectViewModel)

#End Region

#Region " Linked Table Properties ExamSession_ExamSessionLK"

  ''' <summary>
  ''' Holds the last session entry that resolved. It is compared with ExamSession on each read,
  ''' refilled when the IDs differ, and replaced directly by the setter.
  ''' </summary>
  Private m_ExamSession_ExamSessionLK As LKExamSessionViewModel

  Public Property ExamSession_ExamSessionLK() As LKExamSessionViewModel
    Get
      ' When the owning record card is exactly an ExamSessionViewModel, that card's own lookup
      ' entry is returned and this row's ExamSession value is not consulted. The test is GetType
      ' Is, so a type derived from ExamSessionViewModel does not match.
      If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamSessionViewModel) Then
        ' The exact type test just above means this cast cannot fail. This branch neither reads
        ' nor updates the cached entry, so leaving it later triggers a rescan if the IDs no longer
        ' match.
        Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, ExamSessionViewModel).LKExamSessionViewModel
      ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ExamSessionLK Is Nothing Then
        Return Nothing
      ElseIf Me.ParentCollection Is Nothing AndAlso Me.ExamSessionLK Is Nothing Then
        Return Nothing
      End If
      ' The entry is searched for again only when the cached one is empty or its ID no longer
      ' equals ExamSession. The scan is linear, and if IDs repeat the first match wins.
      If m_ExamSession_ExamSessionLK Is Nothing OrElse m_ExamSession_ExamSessionLK.ID <> Me.ExamSession Then
        ' The cache is cleared before the scan, so a key with no match in the list yields Nothing
        ' rather than the previously cached entry.
        m_ExamSession_ExamSessionLK = Nothing
        If Me.ParentCollection IsNot Nothing Then
          ' Example: ExamSession holds G and the cached entry has ID H. The cache is cleared, the
          ' shared list is scanned, and the first entry whose ID is G is cached and returned.
          For Each lk In Me.ParentCollection.ExamSessionLK
            If lk.ID = Me.ExamSession Then
              m_ExamSession_ExamSessionLK = lk
              Exit For
            End If
          Next
        Else
          ' A detached item scans the list returned by its own ExamSessionLK, which is
          ' m_ExamSessionLK.
          For Each lk In Me.ExamSessionLK
            If lk.ID = Me.ExamSession Then
              m_ExamSession_ExamSessionLK = lk
              Exit For
            End If
          Next
        End If
      End If
      ' Returns the cached entry, which may be Nothing when no entry matched the key.
      Return m_ExamSession_ExamSessionLK
    End Get
    Set(value As LKExamSessionViewModel)
      ' Assigning Nothing clears the cached entry but leaves ExamSession as it was. Assigning an
      ' entry whose ID already equals ExamSession stores it and sets no modified flag.
      m_ExamSession_ExamSessionLK = value
      If m_ExamSession_ExamSessionLK IsNot Nothing AndAlso Me.ExamSession <> m_ExamSession_ExamSessionLK.ID Then
        ' Goes through the ExamSession setter, so the model, the item, the collection flag and
        ' PropertyModified are all updated there. On the next read the cached entry's ID already
        ' equals the key, so no rescan happens.
        Me.ExamSession = m_ExamSession_ExamSessionLK.ID
        ' An attached item reports the change to its collection, and a detached one flags
        ' itself. The ExamSession setter has already flagged both the model and this view model.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

    ''' <summary>
    ''' Returns Nothing when no lookup entry resolves, so the display shows nothing rather than
    ''' the raw key.
    ''' </summary>
    Public ReadOnly Property ExamSession_DisplayName() As String
        Get
            ' Design mode returns a fixed marker and skips the lookup entirely.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' Each read resolves through ExamSession_ExamSessionLK, so a key change made through
            ' either property takes effect on the next read.
            Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
            If x Is Nothing Then Return Nothing
            Return x.DisplayName
        End Get
    End Property

      <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:= 100)> _
      Public ReadOnly Property ExamSession_ExamSessionDsc() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(ExamSessionDsc Value)"
              ' Each session detail getter below follows this shape: a design-mode value, then the
              ' resolved entry, then Nothing when no entry resolves. For value types, Nothing
              ' becomes the type's default.
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The text comes straight from the entry, so its content depends on what LoadLookups
              ' received from the session lookup.
              Return x.ExamSessionDsc
          End Get
      End Property

      Public ReadOnly Property ExamSession_ExamSessionDsc_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ExamSessionDsc), result) = False Then
                  ' The user override is keyed by the property name, but the text lookup uses the
                  ' bare column name "ExamSessionDsc". The two lookups can therefore be configured
                  ' independently.
                  result = ViewModels.EnsembleViewModel.GetTextString("ExamSessionDsc", "Exam Session")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_ExamSessionDsc_Visible() As Boolean
          Get
              ' The Undefined, NotVisible and Visible cases are settled without reading the
              ' description. The value is read only under Smart in View mode.
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ExamSessionDsc))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' In View mode an empty description hides the field. VB's =
                              ' operator treats a Nothing string as equal to "", so a row
                              ' without a lookup entry is hidden too. In every other mode the
                              ' field is shown.
                              If ExamSession_ExamSessionDsc = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:= 30)> _
      Public ReadOnly Property ExamSession_ExamSessionCode() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(ExamSessionCode Value)"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              ' With no resolved entry the code reads Nothing, which the View-mode test below
              ' treats the same as an empty code.
              If x Is Nothing Then Return Nothing
              Return x.ExamSessionCode
          End Get
      End Property

      Public ReadOnly Property ExamSession_ExamSessionCode_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ExamSessionCode), result) = False Then
                  ' The text key is the column name, while the override key is
                  ' ExamSession_ExamSessionCode.
                  result = ViewModels.EnsembleViewModel.GetTextString("ExamSessionCode", "Exam Session Code")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_ExamSessionCode_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ExamSessionCode))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Example: a code of "S1" is shown in View mode, while an empty code
                              ' or a missing entry hides the field there.
                              If ExamSession_ExamSessionCode = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "ServiceType")> _
      Public ReadOnly Property ExamSession_ServiceType() As System.Guid
          Get
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' With no lookup entry this reads Guid.Empty. Its visibility ignores the value and
              ' shows it under Smart in every mode.
              Return x.ServiceType
          End Get
      End Property
      Public ReadOnly Property ExamSession_ServiceType_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ServiceType), result) = False Then
                  ' The label uses "ServiceType" as its text key, with no session prefix.
                  result = ViewModels.EnsembleViewModel.GetTextString("ServiceType", "Service Type")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property ExamSession_ServiceType_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ServiceType))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "StartDate")> _
      Public ReadOnly Property ExamSession_StartDate() As DateTime
          Get
              ' The literal is converted to DateTime implicitly. It only gives designers a
              ' placeholder date.
              If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The entry's StartDate is returned as is, and any time-of-day part it holds is
              ' dropped only by the formatter.
              Return x.StartDate
          End Get
      End Property
      Public ReadOnly Property ExamSession_StartDate_Formatted As String
          Get
              Dim result As String = ""
              If MyBase.UserGetFormattedValue(NameOf(ExamSession_StartDate), result) = False Then
                  ' The dd-MMM-yy pattern takes month names from the current UI culture, giving
                  ' for example 05-Jul-31 in an English culture. With no lookup entry, the
                  ' MinValue date renders as 01-Jan-01.
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_StartDate)
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_StartDate_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_StartDate), result) = False Then
                  ' The text key is "StartDate", so any other property that asks for "StartDate"
                  ' receives the same localised label.
                  result = ViewModels.EnsembleViewModel.GetTextString("StartDate", "Start Date")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_StartDate_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_StartDate))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' With no lookup entry the getter returns Nothing, which for
                              ' DateTime is DateTime.MinValue. Comparing with Nothing therefore
                              ' hides both a missing entry and a MinValue date in View mode.
                              If ExamSession_StartDate = Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "EndDate")> _
      Public ReadOnly Property ExamSession_EndDate() As DateTime
          Get
              ' Uses the same string-to-DateTime design value as StartDate, so both dates show the
              ' same value in the designer.
              If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              Return x.EndDate
          End Get
      End Property
      Public ReadOnly Property ExamSession_EndDate_Formatted As String
          Get
              Dim result As String = ""
              If MyBase.UserGetFormattedValue(NameOf(ExamSession_EndDate), result) = False Then
                  ' The two-digit year pattern drops the century, so dates a hundred years apart
                  ' format alike.
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_EndDate)
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_EndDate_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_EndDate), result) = False Then
                  ' Label text key "EndDate", resolved the same way as the other date labels.
                  result = ViewModels.EnsembleViewModel.GetTextString("EndDate", "End Date")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_EndDate_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_EndDate))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Hides a missing entry in View mode by the same DateTime.MinValue
                              ' comparison that StartDate uses.
                              If ExamSession_EndDate = Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "FullDsc", MaxLength:= 10000)> _
      Public ReadOnly Property ExamSession_FullDsc() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(FullDsc Value)"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The full description is returned unchanged. The attribute's MaxLength is not
              ' enforced in this getter.
              Return x.FullDsc
          End Get
      End Property

      Public ReadOnly Property ExamSession_FullDsc_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_FullDsc), result) = False Then
                  ' The text key "FullDsc" falls back to the single word "Full".
                  result = ViewModels.EnsembleViewModel.GetTextString("FullDsc", "Full")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_FullDsc_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_FullDsc))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Long text fields hide in View mode when empty. Under Smart, the
                              ' Boolean and Guid fields never look at their value.
                              If ExamSession_FullDsc = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "Audience", MaxLength:= 10000)> _
      Public ReadOnly Property ExamSession_Audience() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(Audience Value)"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's Audience text, or Nothing when no entry resolves.
              Return x.Audience
          End Get
      End Property

      Public ReadOnly Property ExamSession_Audience_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_Audience), result) = False Then
                  ' Key and default are both "Audience".
                  result = ViewModels.EnsembleViewModel.GetTextString("Audience", "Audience")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_Audience_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_Audience))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' An empty audience hides the field in View mode, and so does a
                              ' missing entry, because Nothing compares equal to "".
                              If ExamSession_Audience = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "ActivitySection")> _
      Public ReadOnly Property ExamSession_ActivitySection() As Nullable(Of System.Guid)
          Get
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' A missing entry and an entry whose ActivitySection holds no value both read as
              ' Nothing here. The View-mode check below hides both.
              Return x.ActivitySection
          End Get
      End Property
      Public ReadOnly Property ExamSession_ActivitySection_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ActivitySection), result) = False Then
                  ' Text key "ActivitySection", default "Activity Section".
                  result = ViewModels.EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property ExamSession_ActivitySection_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ActivitySection))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' ActivitySection is nullable, so Nothing here means no value and
                              ' hides the field in View mode. Design mode returns an empty Guid,
                              ' which is a value and not Nothing, so the field stays visible
                              ' there.
                              If ExamSession_ActivitySection Is Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "ActivityLevel")> _
      Public ReadOnly Property ExamSession_ActivityLevel() As Nullable(Of System.Guid)
          Get
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Follows the same nullable pattern as ActivitySection, with the same design-mode
              ' value.
              Return x.ActivityLevel
          End Get
      End Property
      Public ReadOnly Property ExamSession_ActivityLevel_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ActivityLevel), result) = False Then
                  ' Text key "ActivityLevel", default "Activity Level".
                  result = ViewModels.EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property ExamSession_ActivityLevel_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ActivityLevel))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Uses the nullable test, so only a value that is absent hides the
                              ' field in View mode. An empty Guid that is present still shows it.
                              If ExamSession_ActivityLevel Is Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "MinimumRequirements", MaxLength:= 10000)> _
      Public ReadOnly Property ExamSession_MinimumRequirements() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(MinimumRequirements Value)"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's requirements text, or Nothing when no entry resolves.
              Return x.MinimumRequirements
          End Get
      End Property

      Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_MinimumRequirements), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_MinimumRequirements_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_MinimumRequirements))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Hides the field in View mode when the text is empty or no entry
                              ' resolves.
                              If ExamSession_MinimumRequirements = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "Instructions", MaxLength:= 10000)> _
      Public ReadOnly Property ExamSession_Instructions() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(Instructions Value)"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's instructions text, or Nothing when no entry resolves.
              Return x.Instructions
          End Get
      End Property

      Public ReadOnly Property ExamSession_Instructions_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_Instructions), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("Instructions", "Instructions")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_Instructions_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_Instructions))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Hides the field in View mode when the text is empty or no entry
                              ' resolves.
                              If ExamSession_Instructions = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "Cost")> _
      Public ReadOnly Property ExamSession_Cost() As System.Decimal
          Get
              ' Design mode returns 1, so a formatted currency value appears in the designer.
              If Bootstrapper.isDesignMode = True Then Return 1
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The entry's Decimal cost is returned without rounding. Rounding for display
              ' happens only in the {0:c} format.
              Return x.Cost
          End Get
      End Property
      Public ReadOnly Property ExamSession_Cost_Formatted As String
          Get
              Dim result As String = ""
              If MyBase.UserGetFormattedValue(NameOf(ExamSession_Cost), result) = False Then
                  ' {0:c} without a provider uses the current culture's currency format, not the
                  ' UI culture used for the dates. For example, 12.5 gives £12.50 under en-GB
                  ' and $12.50 under en-US.
                  result = String.Format("{0:c}", ExamSession_Cost)
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_Cost_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_Cost), result) = False Then
                  ' The key and the default are both "Cost".
                  result = ViewModels.EnsembleViewModel.GetTextString("Cost", "Cost")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_Cost_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_Cost))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' A zero cost hides the field in View mode. That includes the zero
                              ' returned when no lookup entry exists.
                              If ExamSession_Cost = 0 Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "LedgerCode")> _
      Public ReadOnly Property ExamSession_LedgerCode() As System.Guid
          Get
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' A Guid with no View-mode value check, so under Smart it shows even when no entry
              ' resolves. In that case it reads as the Guid default.
              Return x.LedgerCode
          End Get
      End Property
      Public ReadOnly Property ExamSession_LedgerCode_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_LedgerCode), result) = False Then
                  ' Text key "LedgerCode", default "Ledger Code".
                  result = ViewModels.EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property ExamSession_LedgerCode_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_LedgerCode))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "ExamSessionStatus", MaxLength:= 1)> _
      Public ReadOnly Property ExamSession_ExamSessionStatus() As String
          Get
              ' "L" is one of the two codes the formatter maps, so the designer shows Live.
              If Bootstrapper.isDesignMode Then Return "L"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The single-character status comes straight from the entry. Only the formatter
              ' below interprets it.
              Return x.ExamSessionStatus
          End Get
      End Property
      Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted As String
          Get
              Dim result As String = ""
              If MyBase.UserGetFormattedValue(NameOf(ExamSession_ExamSessionStatus), result) = False Then
                  If ExamSession_ExamSessionStatus Is Nothing Then
                      result = ""
                  Else
                      ' Only "L" and "P" have display text. Any other code, and a Nothing
                      ' status, give an empty string.
                      Select Case ExamSession_ExamSessionStatus
                          ' Under VB's default Option Compare Binary the match is exact and
                          ' case-sensitive, so "l" falls to Case Else and shows nothing.
                          Case "L"
                              result = "Live"
                          Case "P"
                              result = "Pending"
                          Case Else
                              result = ""
                      End Select
                  End If
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ExamSessionStatus), result) = False Then
                  ' Text key "ExamSessionStatus". The override key is the prefixed property name.
                  result = ViewModels.EnsembleViewModel.GetTextString("ExamSessionStatus", "Exam Session Status")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_ExamSessionStatus_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ExamSessionStatus))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' A Nothing status compares equal to "", so a row without a lookup
                              ' entry also hides the status in View mode.
                              If ExamSession_ExamSessionStatus = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "ExamBoard")> _
      Public ReadOnly Property ExamSession_ExamBoard() As System.Guid
          Get
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The exam board Guid is passed through from the entry as given.
              Return x.ExamBoard
          End Get
      End Property
      Public ReadOnly Property ExamSession_ExamBoard_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ExamBoard), result) = False Then
                  ' Text key "ExamBoard", default "Exam Board".
                  result = ViewModels.EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property ExamSession_ExamBoard_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ExamBoard))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "VATCode")> _
      Public ReadOnly Property ExamSession_VATCode() As System.Guid
          Get
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The VAT code Guid is passed through as given. Under Smart it is always shown, like
              ' the other Guid keys on the session.
              Return x.VATCode
          End Get
      End Property
      Public ReadOnly Property ExamSession_VATCode_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_VATCode), result) = False Then
                  ' Here the default text has no space, unlike most other defaults, so it appears
                  ' exactly as "VATCode" when no localised text exists.
                  result = ViewModels.EnsembleViewModel.GetTextString("VATCode", "VATCode")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property ExamSession_VATCode_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_VATCode))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "AdditionalInformationForm")> _
      Public ReadOnly Property ExamSession_AdditionalInformationForm() As Nullable(Of System.Guid)
          Get
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' A nullable Guid, so a missing entry gives Nothing rather than a default Guid.
              Return x.AdditionalInformationForm
          End Get
      End Property
      Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_AdditionalInformationForm), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_AdditionalInformationForm))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' The nullable test hides the field in View mode only when no value
                              ' is present.
                              If ExamSession_AdditionalInformationForm Is Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "OpenDate")> _
      Public ReadOnly Property ExamSession_OpenDate() As DateTime
          Get
              If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The open date is returned as given. With no entry it reads as DateTime.MinValue.
              Return x.OpenDate
          End Get
      End Property
      Public ReadOnly Property ExamSession_OpenDate_Formatted As String
          Get
              Dim result As String = ""
              If MyBase.UserGetFormattedValue(NameOf(ExamSession_OpenDate), result) = False Then
                  ' Formatted with the UI culture and the two-digit year pattern, the same as the
                  ' other session dates.
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_OpenDate)
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_OpenDate_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_OpenDate), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("OpenDate", "Open Date")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_OpenDate_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_OpenDate))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' A missing entry reads as MinValue, which this test hides in View
                              ' mode.
                              If ExamSession_OpenDate = Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "CloseDate")> _
      Public ReadOnly Property ExamSession_CloseDate() As DateTime
          Get
              If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The close date is returned from the entry as given.
              Return x.CloseDate
          End Get
      End Property
      Public ReadOnly Property ExamSession_CloseDate_Formatted As String
          Get
              Dim result As String = ""
              If MyBase.UserGetFormattedValue(NameOf(ExamSession_CloseDate), result) = False Then
                  ' Uses the same pattern and culture as OpenDate, so both dates are formatted
                  ' alike.
                  result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_CloseDate)
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_CloseDate_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_CloseDate), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("CloseDate", "Close Date")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_CloseDate_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_CloseDate))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Hidden in View mode when the date equals DateTime.MinValue, which
                              ' includes the case where no entry resolves.
                              If ExamSession_CloseDate = Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "RequestSubject")> _
      Public ReadOnly Property ExamSession_RequestSubject() As Boolean
          Get
              ' Nothing for a Boolean is False, so design mode and a missing lookup entry both
              ' read as False. The Smart visibility of these flags never looks at the value.
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's flag. False may mean the flag is off or that no entry
              ' resolved, and callers cannot tell the two apart from this value.
              Return x.RequestSubject
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestSubject_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_RequestSubject), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("RequestSubject", "Request Subject")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestSubject_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_RequestSubject))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "RequestGrade")> _
      Public ReadOnly Property ExamSession_RequestGrade() As Boolean
          Get
              ' Boolean flags read False in design mode.
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' A False flag and a missing entry give the same result here.
              Return x.RequestGrade
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestGrade_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_RequestGrade), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("RequestGrade", "Request Grade")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestGrade_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_RequestGrade))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "RequestTimeSlot")> _
      Public ReadOnly Property ExamSession_RequestTimeSlot() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's time-slot flag, or False when no entry resolves.
              Return x.RequestTimeSlot
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_RequestTimeSlot), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("RequestTimeSlot", "Request Time Slot")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestTimeSlot_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_RequestTimeSlot))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "RequestUnavailableDates")> _
      Public ReadOnly Property ExamSession_RequestUnavailableDates() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's flag, or False when no entry resolves.
              Return x.RequestUnavailableDates
          End Get
      End Property
      Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_RequestUnavailableDates), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("RequestUnavailableDates", "Request Unavailable Dates")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_RequestUnavailableDates))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "RequestTeacherPermission")> _
      Public ReadOnly Property ExamSession_RequestTeacherPermission() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's teacher-permission flag, or False when no entry resolves.
              Return x.RequestTeacherPermission
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_RequestTeacherPermission), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("RequestTeacherPermission", "Request Teacher Permission")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_RequestTeacherPermission))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "RequestPrerequisite")> _
      Public ReadOnly Property ExamSession_RequestPrerequisite() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Returns the entry's prerequisite flag, or False when no entry resolves.
              Return x.RequestPrerequisite
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_RequestPrerequisite), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("RequestPrerequisite", "Request Prerequisite")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestPrerequisite_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_RequestPrerequisite))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "PrerequisiteQuestion", MaxLength:= 1000)> _
      Public ReadOnly Property ExamSession_PrerequisiteQuestion() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(PrerequisiteQuestion Value)"
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The question text is returned as given, and the attribute allows up to 1000
              ' characters.
              Return x.PrerequisiteQuestion
          End Get
      End Property

      Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_PrerequisiteQuestion), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("PrerequisiteQuestion", "Prerequisite Question")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_PrerequisiteQuestion))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Unlike the prerequisite flag, this text field hides in View mode
                              ' when empty.
                              If ExamSession_PrerequisiteQuestion = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblExamSession", "RequestPrerequisiteDate")> _
      Public ReadOnly Property ExamSession_RequestPrerequisiteDate() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' Typed as Boolean, so it follows the flag pattern: False in design mode and False
              ' with no entry.
              Return x.RequestPrerequisiteDate
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_RequestPrerequisiteDate), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("RequestPrerequisiteDate", "Request Prerequisite Date")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_RequestPrerequisiteDate))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "ImageExists")> _
      Public ReadOnly Property ExamSession_ImageExists() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' The image flag is read from the entry. Nothing else in this class acts on it.
              Return x.ImageExists
          End Get
      End Property

      Public ReadOnly Property ExamSession_ImageExists_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_ImageExists), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_ImageExists_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_ImageExists))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblExamSession", "Archive")> _
      Public ReadOnly Property ExamSession_Archive() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKExamSessionViewModel = Me.ExamSession_ExamSessionLK
              If x Is Nothing Then Return Nothing
              ' This is the flag that AvailableExamSessionLK filters on. A row whose session is
              ' archived can show True here while that session is left out of the pick list.
              Return x.Archive
          End Get
      End Property

      Public ReadOnly Property ExamSession_Archive_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(ExamSession_Archive), result) = False Then
                  ' The text key "Archive" is shared with Subject_Archive_Label, so both labels
                  ' resolve to the same localised text unless a user override differs.
                  result = ViewModels.EnsembleViewModel.GetTextString("Archive", "Archive")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property ExamSession_Archive_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(ExamSession_Archive))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

#End Region

#Region " Linked Table Properties Subject_SubjectLK"

  ''' <summary>
  ''' Holds the last subject entry that resolved, checked against Subject on each read.
  ''' </summary>
  Private m_Subject_SubjectLK As LKSubjectViewModel

  Public Property Subject_SubjectLK() As LKSubjectViewModel
    Get
      ' Same rule as for the session: a parent card that is exactly a SubjectViewModel supplies
      ' its own lookup entry, whatever this row's Subject holds.
      If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(SubjectViewModel) Then
        ' The exact type test makes this cast certain. The cached subject entry is neither read
        ' nor updated on this path.
        Return DirectCast(Me.ParentCollection.ParentRecordCardViewModel, SubjectViewModel).LKSubjectViewModel
      ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.SubjectLK Is Nothing Then
        Return Nothing
      ElseIf Me.ParentCollection Is Nothing AndAlso Me.SubjectLK Is Nothing Then
        Return Nothing
      End If
      ' Searched again only when the cached entry is empty or its ID no longer equals Subject.
      ' The first matching ID wins.
      If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Me.Subject Then
        ' Clearing the cache first means an unmatched key yields Nothing rather than the previous
        ' subject.
        m_Subject_SubjectLK = Nothing
        If Me.ParentCollection IsNot Nothing Then
          ' Example: Subject holds K and the cached entry has ID J. The shared list is scanned,
          ' and the first entry with ID K becomes the cached result.
          For Each lk In Me.ParentCollection.SubjectLK
            If lk.ID = Me.Subject Then
              m_Subject_SubjectLK = lk
              Exit For
            End If
          Next
        Else
          ' A detached item scans its own list through SubjectLK.
          For Each lk In Me.SubjectLK
            If lk.ID = Me.Subject Then
              m_Subject_SubjectLK = lk
              Exit For
            End If
          Next
        End If
      End If
      Return m_Subject_SubjectLK
    End Get
    Set(value As LKSubjectViewModel)
      ' Nothing clears the cache without touching Subject. An entry with the same ID sets no
      ' modified flag.
      m_Subject_SubjectLK = value
      If m_Subject_SubjectLK IsNot Nothing AndAlso Me.Subject <> m_Subject_SubjectLK.ID Then
        ' Runs the Subject setter with its flagging and PropertyModified call. The cached entry
        ' then matches, so the next read skips the scan.
        Me.Subject = m_Subject_SubjectLK.ID
        If Me.Attached Then
          ' The Subject setter has already set the collection and item flags. This repeats the one
          ' chosen by Attached.
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property

    Public ReadOnly Property Subject_DisplayName() As String
        Get
            ' Design mode returns a fixed marker without resolving an entry.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim x As LKSubjectViewModel = Me.Subject_SubjectLK
            If x Is Nothing Then Return Nothing
            ' Returns the entry's DisplayName, or Nothing when no subject entry resolves.
            Return x.DisplayName
        End Get
    End Property

      <VSEditor("tblSubject", "SubjectDsc", MaxLength:= 30)> _
      Public ReadOnly Property Subject_SubjectDsc() As String
          Get
              If Bootstrapper.isDesignMode Then Return "(SubjectDsc Value)"
              Dim x As LKSubjectViewModel = Me.Subject_SubjectLK
              If x Is Nothing Then Return Nothing
              ' The subject description is returned from the entry, with up to 30 characters
              ' allowed by the attribute.
              Return x.SubjectDsc
          End Get
      End Property

      Public ReadOnly Property Subject_SubjectDsc_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(Subject_SubjectDsc), result) = False Then
                  ' Uses text key "SubjectDsc" with the same default as Subject_Label, so the two
                  ' can show identical text.
                  result = ViewModels.EnsembleViewModel.GetTextString("SubjectDsc", "Subject")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property Subject_SubjectDsc_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(Subject_SubjectDsc))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Hides the field in View mode when the description is empty or no
                              ' subject entry resolves.
                              If Subject_SubjectDsc = "" Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

      <VSEditor("tblSubject", "SubjectImage")> _
      Public ReadOnly Property Subject_SubjectImage() As Nullable(Of System.Guid)
          Get
              ' SubjectImage is nullable, and design mode returns a value rather than Nothing,
              ' so the View-mode check keeps it visible there.
              If Bootstrapper.isDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
              Dim x As LKSubjectViewModel = Me.Subject_SubjectLK
              If x Is Nothing Then Return Nothing
              ' Nullable, so a missing entry and an absent image value both read as Nothing.
              Return x.SubjectImage
          End Get
      End Property
      Public ReadOnly Property Subject_SubjectImage_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(Subject_SubjectImage), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")
              End If
              Return result
          End Get
      End Property
      Public ReadOnly Property Subject_SubjectImage_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(Subject_SubjectImage))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Only an absent value hides the field in View mode. Any Guid that
                              ' is present shows it.
                              If Subject_SubjectImage Is Nothing Then Return False
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property
      <VSEditor("tblSubject", "Archive")> _
      Public ReadOnly Property Subject_Archive() As Boolean
          Get
              If Bootstrapper.isDesignMode Then Return Nothing
              Dim x As LKSubjectViewModel = Me.Subject_SubjectLK
              If x Is Nothing Then Return Nothing
              ' AvailableSubjectLK leaves out subjects whose flag is True, though a row already
              ' pointing at one still reads True here.
              Return x.Archive
          End Get
      End Property

      Public ReadOnly Property Subject_Archive_Label As String
          Get
              Dim result As String = ""
              If MyBase.UserGetLabelDsc(NameOf(Subject_Archive), result) = False Then
                  result = ViewModels.EnsembleViewModel.GetTextString("Archive", "Archive")
              End If
              Return result
          End Get
      End Property

      Public ReadOnly Property Subject_Archive_Visible() As Boolean
          Get
              Select Case Me.UserCodeCheckVisibility(NameOf(Subject_Archive))
                  Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                      Return False
                  Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                      Return True
                  Case TortenixCoreEnums.CheckVisibilityEnum.Smart
                      Select Case Me.ViewMode
                          Case TortenixCoreEnums.ViewModeEnum.View
                              ' Under Smart the flag is shown in every mode, whatever its value.
                              Return True
                      End Select
                      Return True
              End Select
              Return False
          End Get
      End Property

#End Region

  ''' <summary>
  ''' Each read builds a new instance.
  ''' </summary>
  Public Shared ReadOnly Property ExamSessionSubjectViewModel_DesignMode As ExamSessionSubjectViewModel
    Get
      ' The instance is attached to a new, empty collection and given an empty model, so getters
      ' that read ItemModel do not meet Nothing.
      Dim result = New ExamSessionSubjectViewModel(New ExamSessionSubjectViewModelCollection(), True)
      ' The model starts with default values for every field, so the key getters return default
      ' Guids rather than failing.
      Dim x As New ExamSessionSubjectModel
      ' Set through ItemModelBase, the base property that ItemModel casts. The cast then succeeds
      ' because the types match.
      result.ItemModelBase = x
      Return result
    End Get
  End Property


#Region "Get/Save methods"

  Public Overrides Async Function GetItem(ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

    ' The ID is stored before delegating, so the overload below fetches this record.
    Me.ID = ID
    ' Stores the ID first, so a later parameterless GetItem, for example a refresh, fetches the
    ' same record.
    Return Await GetItem(IncludeDependantsMask)
  End Function

  Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' The mask is stored even when UpdateRequired ends the call early.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, a new ServerReplyContext is returned without calling the
    ' proxy, and the current model is kept.
    If UpdateRequired() = False Then
      Return New ServerReplyContext()
    End If

    ' Lookups are loaded here only for a detached item. An item in a collection reads the
    ' collection's lists, and LoadLookups could not fill those from here because its assignments
    ' land in this item's own fields.
    If Me.ParentCollection Is Nothing Then
      ' The awaited result is written back to LookupsLoaded, which LoadLookups has already set to
      ' True, so the flag is True after this line.
      Me.LookupsLoaded = Await LoadLookups()
    End If


    ' Runs after the detached item's lookups have loaded and before the server fetch.
    BeforeGetItem()
    Dim dataProxy As New ExamSessionSubjectProxy
    ' There is no ConfigureAwait here, unlike in LoadLookups. When this method is called on a UI
    ' context, the assignments after the await resume on that context.
    Dim reply As ServerModelReplyContext(Of ExamSessionSubjectModel) = Await dataProxy.GetExamSessionSubjectAsync(Me.ID, False)

    ' On a failed reply the current ItemModel, Modified flag and bindings are left as they were.
    If reply.Success = True Then

          ' A successful reply without a model is turned into a failure carrying a not-found
          ' message. Callers therefore only need to test Success.
          If reply.Model Is Nothing Then
              reply.ResultInformation = ""
              reply.Success = False
              reply.ErrorContext = New ErrorContext(String.Format("ExamSessionSubject with ID {0} not found", Me.ID), "", "")
              ' ToServerReplyContext is also used at the end of the method, so success and failure
              ' return the same type to callers.
              Return reply.ToServerReplyContext
          End If
      ' The model is replaced before LoadLinkedTables and AfterGetItem, so both see the fetched
      ' record. Resolved entries are not cleared, and each one rescans when its key no longer
      ' matches.
      Me.ItemModel = reply.Model

      'Load Linked Tables
      LoadLinkedTables()

      ' AfterGetItem runs before the blank-name notification, so changes it makes are included in
      ' that refresh.
      AfterGetItem()
      ' An empty name signals that every property changed, so all derived detail, label and
      ' visibility properties are read again. Modified is cleared after this, so loading a
      ' record is not reported as an edit.
      MyBase.RaisePropertyChanged("")
      MyBase.Modified = False

    End If

    ' On failure the proxy's own Success and error details are returned unchanged, and the item
    ' keeps its previous model.
    Return reply.ToServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Each stage returns its own failed reply at once, and the later stages are skipped.
    Dim result As ServerReplyContext = OKToSave()
    ' A failed OKToSave stops the save before any user code or proxy call runs.
    If result.Success = False Then Return result

    ' BeforeUpdateUserCode runs after OKToSave and before the proxy call, so it can still stop a
    ' save that passed OKToSave.
    result = Await BeforeUpdateUserCode()
    If result.Success = False Then Return result

    'Update Record
    Dim dataProxy As New ExamSessionSubjectProxy
    ' The model is sent as ItemModel holds it. Nothing here checks Modified, so an unchanged item
    ' is still sent to the server.
    result = Await dataProxy.UpdateExamSessionSubjectAsync(Me.ItemModel, False)
    ' Modified is cleared only when both the update and AfterUpdateUserCode succeed. If the
    ' update succeeds but AfterUpdateUserCode fails, the record has already been written, yet
    ' the item stays modified and the user code's failure is returned.
    If result.Success = True Then

    result = Await AfterUpdateUserCode()
    If result.Success = True Then

      ' This is the only place in Save that clears Modified, and it runs only after both the
      ' update and the user code report success.
      MyBase.Modified = False
        Return result
      End If
      Return result
      End If
    ' Reached when the proxy update itself fails. Its reply is returned and Modified is left set.
    Return result
  End Function

#End Region

End Class
