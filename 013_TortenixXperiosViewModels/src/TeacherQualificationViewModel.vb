' Wraps one teacher-qualification record for data binding. The editable QualificationDate,
' QualificationDetail, QualificationExpires, TeacherID and TeacherQualification properties read
' and write the underlying TeacherQualificationModel. Each of those five setters raises change
' notifications, marks the model, the item and (when attached) the parent collection as modified,
' and reports the old value through PropertyModified. The read-only TeacherID_* properties project
' fields of the teacher lookup entry resolved for this row, so they give Nothing or defaults until
' that entry exists. Most fields also have _Label, _Visible, _ToolTip or _Formatted companions
' that ask user-code hooks first and fall back to language strings or a default display rule,
' while GetItemAsync, SaveDataAsync and LoadLookupsAsync move data between this item and the
' server proxies.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherQualificationViewModel
  Inherits ListModifyItemBaseViewModel
  ''' <summary>
  ''' Typed view of the base class's ParentListCollection. DirectCast throws at run time if that
  ''' field holds another collection type, and yields Nothing for an item built without a
  ''' collection, which RootViewModel, TeacherLK and GetItemAsync all test for.
  ''' </summary>
  Public ReadOnly Property ParentCollection() As TeacherQualificationViewModelCollection
    Get
      Return DirectCast(ParentListCollection, TeacherQualificationViewModelCollection)
    End Get
  End Property
  ''' <summary>
  ''' Typed access to ItemModelBase. The setter only swaps the backing model: it raises no change
  ''' notification and leaves the Modified flags alone, so code that assigns a fresh model has to
  ''' manage Modified itself, as GetItemAsync does.
  ''' </summary>
  Public Property ItemModel() As TeacherQualificationModel
    Get
      Return DirectCast(ItemModelBase, TeacherQualificationModel)
    End Get
    Set(value As TeacherQualificationModel)
      ItemModelBase = value
    End Set
  End Property

  ''' <summary>
  ''' Display text for QualificationDate. A user-code hook gets first say through
  ''' UserGetFormattedValue; when it declines, the date is formatted with the current UI culture as
  ''' a two-digit day, abbreviated month name and two-digit year joined by hyphens. Because the
  ''' property is a non-nullable Date, an item with no model still formats Date.MinValue rather than
  ''' giving an empty string.
  ''' </summary>
  Public ReadOnly Property QualificationDate_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("QualificationDate", s) Then
        s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", QualificationDate)
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Mapped through the VSEditor attribute to column QualificationDate of tblTeacherQualification;
  ''' reads and writes go straight to ItemModel, so there is no separate cached copy to keep in
  ''' step.
  ''' </summary>
  <VSEditor("tblTeacherQualification", "QualificationDate")> _
  Public Property QualificationDate As Date
    Get
      ' The designer has no model to read, so a fixed placeholder date is returned at design time.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' With no model the getter returns Nothing, which for a Date is Date.MinValue;
      ' QualificationDate_Visible relies on that default to treat the field as empty.
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      Return ItemModel.QualificationDate
    End Get
    Set(value As Date)
      ' Writes are dropped while no model is present, so nothing is marked modified and no
      ' notification is raised in that case.
      If Not ItemModel Is Nothing Then
        ' Keeps the value from before the change so PropertyModified can be told the old state
        ' after the model has been updated.
        Dim Modified As Date = ItemModel.QualificationDate
        ' Notifications fire only when ChangePropertyValue reports a change;
        ' QualificationDate_Formatted is raised as well because its text is derived from this
        ' value.
        If ChangePropertyValue(ItemModel.QualificationDate, value, "QualificationDate") Then
          RaisePropertyChanged("QualificationDate")
          RaisePropertyChanged("QualificationDate_Formatted")
        End If
        ' These bookkeeping steps run whether or not the value changed, so assigning the same date
        ' still flags the model, this item and, when attached, the parent collection as modified.
        ItemModel.MarkAsModified()
        ' A detached item was never added to the collection's VmList, so only attached items mark
        ' the collection as modified.
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' The old value captured above goes out here, after the model, item and collection flags
        ' are already set.
        PropertyModified(Of Date)("QualificationDate", Modified, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Caption for QualificationDate: a user-defined label from UserGetLabelDsc wins; otherwise the
  ''' language lookup is asked for key QualificationDate, with Qualification Date as the fallback
  ''' text.
  ''' </summary>
  Public ReadOnly Property QualificationDate_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("QualificationDate", s) Then
        s = XperiosLanguage.GetLanguageString("QualificationDate", "Qualification Date")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Visibility follows a three-way user-code decision: Hide and Show are final, while Notspecified
  ''' applies the default rule, which in View mode hides the field when it has no value and
  ''' otherwise shows it. Any other result of UserCodeCheckVisibility falls through to the closing
  ''' Return False.
  ''' </summary>
  Public ReadOnly Property QualificationDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("QualificationDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              ' Comparing with Nothing tests for Date.MinValue, the default the getter gives with
              ' no model; in modes other than View the field shows even when empty.
              If QualificationDate = Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' The tooltip from UserDefinedToolTip is used when non-empty; VB's string = treats Nothing as
  ''' equal to an empty string, so a missing tooltip also falls back to the language key
  ''' QualificationDate_ToolTip.
  ''' </summary>
  Public ReadOnly Property QualificationDate_ToolTip() As String
    Get
      Dim s As String = UserDefinedToolTip("QualificationDate")
      If s = "" Then
        s = XperiosLanguage.GetLanguageString("QualificationDate_ToolTip", "Enter Qualification Date")
      End If
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Free-text detail mapped to QualificationDetail with a declared MaxLength of 4000; the setter
  ''' below does not check the length itself.
  ''' </summary>
  <VSEditor("tblTeacherQualification", "QualificationDetail", MaxLength:=4000)> _
  Public Property QualificationDetail As String
    Get
      ' Design-time placeholder text so bound controls show something in the designer.
      If Bootstrapper.IsDesignMode Then
        Return "(QualificationDetail Value)"
      End If
      ' With no model the text reads as Nothing, which the visibility rule and string comparisons
      ' treat the same as an empty string.
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      Return ItemModel.QualificationDetail
    End Get
    Set(value As String)
      ' A Nothing assignment is ignored entirely: the stored text, notifications and Modified
      ' flags stay as they were, so clearing the field needs an empty string instead.
      If value Is Nothing Then
        Exit Property
      End If
      ' Like the other editable fields, the write happens only while a model is present.
      If Not ItemModel Is Nothing Then
        Dim Modified As String = ItemModel.QualificationDetail
        ' Only QualificationDetail itself is re-raised on a real change; there is no _Formatted
        ' companion for this text field.
        If ChangePropertyValue(ItemModel.QualificationDetail, value, "QualificationDetail") Then
          RaisePropertyChanged("QualificationDetail")
        End If
        ' Same bookkeeping as QualificationDate: model, item and attached collection are marked
        ' modified even for an unchanged value, then the old text is reported.
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of String)("QualificationDetail", Modified, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Label lookup uses the same key for the user override and the language string, with
  ''' Qualification Detail as fallback text.
  ''' </summary>
  Public ReadOnly Property QualificationDetail_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("QualificationDetail", s) Then
        s = XperiosLanguage.GetLanguageString("QualificationDetail", "Qualification Detail")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Default rule hides an empty detail in View mode; because VB's = treats Nothing and an empty
  ''' string alike, both a missing model and blank text count as empty.
  ''' </summary>
  Public ReadOnly Property QualificationDetail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("QualificationDetail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If QualificationDetail = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Tooltip falls back to the language key QualificationDetail_ToolTip when no user-defined text
  ''' exists.
  ''' </summary>
  Public ReadOnly Property QualificationDetail_ToolTip() As String
    Get
      Dim s As String = UserDefinedToolTip("QualificationDetail")
      If s = "" Then
        s = XperiosLanguage.GetLanguageString("QualificationDetail_ToolTip", "Enter Qualification Detail")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Nullable counterpart of QualificationDate_Formatted: when no hook supplies text and no expiry
  ''' is set, the result stays an empty string instead of a formatted default date.
  ''' </summary>
  Public ReadOnly Property QualificationExpires_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("QualificationExpires", s) Then
        If QualificationExpires.HasValue Then
          s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", QualificationExpires)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Optional expiry mapped to QualificationExpires; Nothing means no expiry is recorded, and
  ''' QualificationExpires_IsChecked exposes that as a true or false switch.
  ''' </summary>
  <VSEditor("tblTeacherQualification", "QualificationExpires")> _
  Public Property QualificationExpires As Date?
    Get
      ' Design time shows a fixed placeholder even though the real value may be Nothing.
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      ' No model and no stored expiry both surface as Nothing, so callers cannot tell the two
      ' cases apart from this property alone.
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      If ItemModel.QualificationExpires Is Nothing Then
        Return Nothing
      End If
      Return ItemModel.QualificationExpires
    End Get
    Set(value As Date?)
      ' Writes are dropped while no model is present, which also means
      ' QualificationExpires_IsChecked has no effect then.
      If Not ItemModel Is Nothing Then
        Dim Modified As Date? = ItemModel.QualificationExpires
        ' A real change raises three notifications: the value, its formatted text, and its
        ' visibility, since QualificationExpires_Visible hides a missing expiry in View mode.
        If ChangePropertyValue(ItemModel.QualificationExpires, value, "QualificationExpires") Then
          RaisePropertyChanged("QualificationExpires")
          RaisePropertyChanged("QualificationExpires_Formatted")
          RaisePropertyChanged("QualificationExpires_Visible")
        End If
        ' Bookkeeping runs even when the value did not change, matching the other editable fields.
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        ' Reports the previous nullable value, which may be Nothing when an expiry is being added.
        PropertyModified(Of Date?)("QualificationExpires", Modified, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Caption uses key QualificationExpires with Qualification Expires as the fallback text.
  ''' </summary>
  Public ReadOnly Property QualificationExpires_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("QualificationExpires", s) Then
        s = XperiosLanguage.GetLanguageString("QualificationExpires", "Qualification Expires")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Checkbox-style switch over QualificationExpires: checked means an expiry exists, unchecked
  ''' means it is Nothing.
  ''' </summary>
  Public Property QualificationExpires_IsChecked() As Boolean
    Get
      Return Not QualificationExpires Is Nothing
    End Get
    Set(value As Boolean)
      ' Captures the checked state before the assignment so PropertyModified can report the old
      ' Boolean.
      Dim Modified As Boolean = Not QualificationExpires Is Nothing
      ' Checking assigns today's date with the time part removed and unchecking assigns Nothing;
      ' both go through the QualificationExpires setter, which marks model, item and collection
      ' modified. Checking while an expiry already exists replaces it with today.
      QualificationExpires = If(value, CType(Date.Now.Date, Date?), Nothing)
      ' The QualificationExpires setter does not raise this property's own name, so it is raised
      ' here alongside visibility.
      RaisePropertyChanged("QualificationExpires_IsChecked")
      RaisePropertyChanged("QualificationExpires_Visible")
      PropertyModified(Of Boolean)("QualificationExpires_IsChecked", Modified, True)
    End Set
  End Property
  ''' <summary>
  ''' Default rule hides the expiry in View mode when none is set; edit modes keep it visible so it
  ''' can be filled in.
  ''' </summary>
  Public ReadOnly Property QualificationExpires_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("QualificationExpires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If QualificationExpires Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Tooltip falls back to the language key QualificationExpires_ToolTip.
  ''' </summary>
  Public ReadOnly Property QualificationExpires_ToolTip() As String
    Get
      Dim s As String = UserDefinedToolTip("QualificationExpires")
      If s = "" Then
        s = XperiosLanguage.GetLanguageString("QualificationExpires_ToolTip", "Enter Qualification Expires")
      End If
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Key of the teacher this qualification belongs to; the TeacherID_* properties further down read
  ''' their values from the teacher lookup entry tied to it.
  ''' </summary>
  <VSEditor("tblTeacherQualification", "TeacherID")> _
  Public Property TeacherID As Guid
    Get
      ' Design time returns a fixed placeholder key.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      ' Read straight from the model, so the value reflects the model even before any lookup entry
      ' is resolved.
      Return ItemModel.TeacherID
    End Get
    Set(value As Guid)
      ' Writes are dropped while no model is present.
      If Not ItemModel Is Nothing Then
        Dim Modified As Guid = ItemModel.TeacherID
        ' A real change also raises TeacherID_TeacherLK so bindings re-read the lookup entry that
        ' every TeacherID_* projection uses.
        If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
          RaisePropertyChanged("TeacherID")
          RaisePropertyChanged("TeacherID_TeacherLK")
        End If
        ' Marks the model, this item and an attached collection as modified, then reports the old
        ' key.
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Guid)("TeacherID", Modified, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Caption uses key TeacherID with Teacher ID as the fallback text.
  ''' </summary>
  Public ReadOnly Property TeacherID_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID", s) Then
        s = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Under Notspecified the key field is shown in every view mode; the View case adds no condition,
  ''' unlike the fields that hide when empty.
  ''' </summary>
  Public ReadOnly Property TeacherID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vm = ViewMode
          Select Case vm
            Case ShowViewModeEnum.View
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Tooltip falls back to the language key TeacherID_ToolTip.
  ''' </summary>
  Public ReadOnly Property TeacherID_ToolTip() As String
    Get
      Dim s As String = UserDefinedToolTip("TeacherID")
      If s = "" Then
        s = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
      End If
      Return s
    End Get
  End Property


  ''' <summary>
  ''' Key of this qualification record; the GetItemAsync overload without an ID reads it as the ID
  ''' to fetch.
  ''' </summary>
  <VSEditor("tblTeacherQualification", "TeacherQualification")> _
  Public Property TeacherQualification As Guid
    Get
      ' Design time returns a fixed placeholder key.
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      If ItemModel Is Nothing Then
        Return Nothing
      End If
      Return ItemModel.TeacherQualification
    End Get
    Set(value As Guid)
      ' Writes are dropped while no model is present.
      If Not ItemModel Is Nothing Then
        Dim Modified As Guid = ItemModel.TeacherQualification
        ' Only the key's own notification is raised on a change.
        If ChangePropertyValue(ItemModel.TeacherQualification, value, "TeacherQualification") Then
          RaisePropertyChanged("TeacherQualification")
        End If
        ' Marks the model, this item and an attached collection as modified, then reports the old
        ' key.
        ItemModel.MarkAsModified()
        If Attached Then
          ParentCollection.Modified = True
        End If
        Me.Modified = True
        PropertyModified(Of Guid)("TeacherQualification", Modified, True)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Caption uses key TeacherQualification with Teacher Qualification as fallback;
  ''' TeacherID_TeacherQualification_Label asks the language lookup for the same key, so one
  ''' translation serves both.
  ''' </summary>
  Public ReadOnly Property TeacherQualification_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherQualification", s) Then
        s = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Shown in every view mode under Notspecified; only a user-code Hide removes it.
  ''' </summary>
  Public ReadOnly Property TeacherQualification_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherQualification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vm = ViewMode
          Select Case vm
            Case ShowViewModeEnum.View
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Tooltip falls back to the language key TeacherQualification_ToolTip.
  ''' </summary>
  Public ReadOnly Property TeacherQualification_ToolTip() As String
    Get
      Dim s As String = UserDefinedToolTip("TeacherQualification")
      If s = "" Then
        s = XperiosLanguage.GetLanguageString("TeacherQualification_ToolTip", "Enter Teacher Qualification")
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Root of the view-model tree comes from the parent collection; a standalone item has no root
  ''' and returns Nothing.
  ''' </summary>
  Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      End If
      Return ParentCollection.RootViewModel
    End Get
  End Property

  ''' <summary>
  ''' Builds an item view model. The constructor parameter named ParentCollection shadows the
  ''' property, so Me.ParentCollection is used below and only resolves after ParentListCollection
  ''' has been assigned. ParentCollection may be Nothing only when Attach is False, because
  ''' attaching adds the item to the collection's VmList.
  ''' </summary>
  Public Sub New(ByVal ParentCollection As TeacherQualificationViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
    Me.ParentListCollection = ParentCollection
    ' The null-conditional leaves ParentViewModel as Nothing for a standalone item instead of
    ' throwing.
    Me.ParentViewModel = ParentCollection?.ParentViewModel
    Me.ItemModelBase = ItemModel
    Me.LKViewModel = LKViewModel
    ' Attached decides later whether property setters also mark the parent collection as modified.
    Me.Attached = Attach
    Me.ComplexViewModel = ComplexViewModel
    ' Attaching registers the item in the parent's VmList; detached items live outside the list.
    If Attach Then
      Me.ParentCollection.VmList.Add(Me)
    End If
    Me.ItemTypeDsc = "TeacherQualifications"
    ' InitialiseViewModel runs last, after every field above is in place.
    InitialiseViewModel()
  End Sub

  ''' <summary>
  ''' Item-level teacher lookup list, read by TeacherLK only when the item has no parent collection.
  ''' </summary>
  Private m_TeacherLK As List(Of LKTeacherViewModel)
  Private m_TeacherID_TeacherLK As LKTeacherViewModel
  ''' <summary>
  ''' Teacher lookup list shared through the parent collection when there is one, so all items in a
  ''' collection read the same list; a standalone item uses its own m_TeacherLK.
  ''' </summary>
  Public Property TeacherLK As List(Of LKTeacherViewModel)
    Get
      If ParentCollection IsNot Nothing Then
        Return ParentCollection.TeacherLK
      End If
      Return m_TeacherLK
    End Get
    Set(value As List(Of LKTeacherViewModel))
      ' The setter writes m_TeacherLK, which the getter does not read while a parent collection
      ' exists. An empty property name is passed to ChangePropertyValue, and the notification
      ' raised on a change is Teacher.
      If ChangePropertyValue(m_TeacherLK, value, "") Then
        RaisePropertyChanged("Teacher")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Teacher choices offered for selection: a list from GetAvailableLK takes priority and is copied
  ''' with ToList; failing that, TeacherLK is passed through FilterLookup under the name Teacher;
  ''' with neither, the result is Nothing.
  ''' </summary>
  Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
    Get
      Dim lst = GetAvailableLK(Of LKTeacherViewModel)()
      If Not lst Is Nothing Then
        Return lst.ToList
      End If
      If Not TeacherLK Is Nothing Then
        Return FilterLookup("Teacher", TeacherLK)
      End If
      Return Nothing
    End Get
  End Property


  ''' <summary>
  ''' Read-only projection of the selected teacher's DateStarted from tblTeacher. The
  ''' null-conditional yields Nothing whenever no teacher lookup entry is resolved, so an unset or
  ''' unknown TeacherID shows as empty rather than throwing.
  ''' </summary>
  <VSEditor("tblTeacher", "DateStarted")> _
  Public ReadOnly Property TeacherID_DateStarted As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.DateStarted
    End Get
  End Property

  ''' <summary>
  ''' Returns from inside the branch when a date exists; when the hook declines and the date is
  ''' missing, the empty s is returned.
  ''' </summary>
  Public ReadOnly Property TeacherID_DateStarted_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_DateStarted", s) Then
        If TeacherID_DateStarted IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' The user override is looked up by the prefixed key TeacherID_DateStarted, while the language
  ''' fallback uses the plain key DateStarted.
  ''' </summary>
  Public ReadOnly Property TeacherID_DateStarted_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DateStarted", s) Then
        s = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the teacher has no start date or no teacher entry is resolved; edit
  ''' modes show it regardless.
  ''' </summary>
  Public ReadOnly Property TeacherID_DateStarted_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DateStarted Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DateFinished; Nothing when no lookup entry is resolved or no
  ''' finish date is stored.
  ''' </summary>
  <VSEditor("tblTeacher", "DateFinished")> _
  Public ReadOnly Property TeacherID_DateFinished As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.DateFinished
    End Get
  End Property

  ''' <summary>
  ''' Hook text wins; otherwise a present date is formatted with the UI culture pattern and a
  ''' missing one gives an empty string.
  ''' </summary>
  Public ReadOnly Property TeacherID_DateFinished_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_DateFinished", s) Then
        If TeacherID_DateFinished IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DateFinished, language key DateFinished.
  ''' </summary>
  Public ReadOnly Property TeacherID_DateFinished_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DateFinished", s) Then
        s = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when there is no finish date, which includes the case of no resolved
  ''' teacher.
  ''' </summary>
  Public ReadOnly Property TeacherID_DateFinished_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DateFinished Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's PayReference, declared with MaxLength 20; read-only here, so edits
  ''' belong to the teacher record itself.
  ''' </summary>
  <VSEditor("tblTeacher", "PayReference", MaxLength:=20)> _
  Public ReadOnly Property TeacherID_PayReference As String
    Get
      ' Design-time placeholder text.
      If Bootstrapper.IsDesignMode Then
        Return "(PayReference Value)"
      End If
      Return TeacherID_TeacherLK?.PayReference
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_PayReference, language key PayReference.
  ''' </summary>
  Public ReadOnly Property TeacherID_PayReference_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_PayReference", s) Then
        s = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Because VB's = treats Nothing as an empty string, a missing teacher entry and a blank
  ''' reference both hide the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_PayReference_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_PayReference")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_PayReference = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DOB; Nothing when no teacher entry is resolved.
  ''' </summary>
  <VSEditor("tblTeacher", "DOB")> _
  Public ReadOnly Property TeacherID_DOB As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.DOB
    End Get
  End Property

  ''' <summary>
  ''' Formats a present value with the culture pattern; a missing one returns the empty s unless a
  ''' hook supplied text.
  ''' </summary>
  Public ReadOnly Property TeacherID_DOB_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_DOB", s) Then
        If TeacherID_DOB IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DOB; the language fallback key and the fallback text are both DOB.
  ''' </summary>
  Public ReadOnly Property TeacherID_DOB_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DOB", s) Then
        s = XperiosLanguage.GetLanguageString("DOB", "DOB")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the value is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_DOB_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DOB")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DOB Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's QualifiedTeacher flag; design time shows False.
  ''' </summary>
  <VSEditor("tblTeacher", "QualifiedTeacher")> _
  Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      Return TeacherID_TeacherLK?.QualifiedTeacher
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_QualifiedTeacher, language key QualifiedTeacher.
  ''' </summary>
  Public ReadOnly Property TeacherID_QualifiedTeacher_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", s) Then
        s = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' A flag has no empty state, so under Notspecified it is shown in every view mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_QualifiedTeacher_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vm = ViewMode
          Select Case vm
            Case ShowViewModeEnum.View
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DfEENo, declared with MaxLength 12.
  ''' </summary>
  <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)> _
  Public ReadOnly Property TeacherID_DfEENo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DfEENo Value)"
      End If
      Return TeacherID_TeacherLK?.DfEENo
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DfEENo, language key DfEENo; the fallback text is used exactly as
  ''' written.
  ''' </summary>
  Public ReadOnly Property TeacherID_DfEENo_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DfEENo", s) Then
        s = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' A blank or missing value hides the field in View mode; edit modes show it.
  ''' </summary>
  Public ReadOnly Property TeacherID_DfEENo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DfEENo = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's TravelBase, declared with MaxLength 30.
  ''' </summary>
  <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)> _
  Public ReadOnly Property TeacherID_TravelBase As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(TravelBase Value)"
      End If
      Return TeacherID_TeacherLK?.TravelBase
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_TravelBase, language key TravelBase.
  ''' </summary>
  Public ReadOnly Property TeacherID_TravelBase_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_TravelBase", s) Then
        s = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_TravelBase_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_TravelBase = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's Area key as a nullable Guid; design time returns a fixed
  ''' placeholder.
  ''' </summary>
  <VSEditor("tblTeacher", "Area")> _
  Public ReadOnly Property TeacherID_Area As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TeacherID_TeacherLK?.Area
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_Area, language key Area.
  ''' </summary>
  Public ReadOnly Property TeacherID_Area_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_Area", s) Then
        s = XperiosLanguage.GetLanguageString("Area", "Area")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode only when the key is Nothing; any stored key keeps it visible.
  ''' </summary>
  Public ReadOnly Property TeacherID_Area_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Area")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_Area Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's Faculty key as a nullable Guid.
  ''' </summary>
  <VSEditor("tblTeacher", "Faculty")> _
  Public ReadOnly Property TeacherID_Faculty As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TeacherID_TeacherLK?.Faculty
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_Faculty, language key Faculty.
  ''' </summary>
  Public ReadOnly Property TeacherID_Faculty_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_Faculty", s) Then
        s = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when no key is set or no teacher entry is resolved.
  ''' </summary>
  Public ReadOnly Property TeacherID_Faculty_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Faculty")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_Faculty Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's LineManager key as a nullable Guid.
  ''' </summary>
  <VSEditor("tblTeacher", "LineManager")> _
  Public ReadOnly Property TeacherID_LineManager As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TeacherID_TeacherLK?.LineManager
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_LineManager, language key LineManager.
  ''' </summary>
  Public ReadOnly Property TeacherID_LineManager_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_LineManager", s) Then
        s = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the key is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_LineManager_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_LineManager")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_LineManager Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher-level TeacherQualification text (MaxLength 1000), which is separate
  ''' from this record's TeacherQualification key property.
  ''' </summary>
  <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)> _
  Public ReadOnly Property TeacherID_TeacherQualification As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(TeacherQualification Value)"
      End If
      Return TeacherID_TeacherLK?.TeacherQualification
    End Get
  End Property

  ''' <summary>
  ''' The language key here is the same TeacherQualification key used by TeacherQualification_Label,
  ''' so both captions change together unless a user override is set.
  ''' </summary>
  Public ReadOnly Property TeacherID_TeacherQualification_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_TeacherQualification", s) Then
        s = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing text hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_TeacherQualification_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_TeacherQualification")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_TeacherQualification = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's BioText, declared with the largest MaxLength in this class, 10000.
  ''' </summary>
  <VSEditor("tblTeacher", "BioText", MaxLength:=10000)> _
  Public ReadOnly Property TeacherID_BioText As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(BioText Value)"
      End If
      Return TeacherID_TeacherLK?.BioText
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_BioText, language key BioText.
  ''' </summary>
  Public ReadOnly Property TeacherID_BioText_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_BioText", s) Then
        s = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing text hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_BioText_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_BioText")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_BioText = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's VisionModerator flag; design time shows False.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionModerator")> _
  Public ReadOnly Property TeacherID_VisionModerator As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      Return TeacherID_TeacherLK?.VisionModerator
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_VisionModerator, language key VisionModerator.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionModerator_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_VisionModerator", s) Then
        s = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Shown in every view mode under Notspecified, as flags have no empty state to test.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionModerator_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vm = ViewMode
          Select Case vm
            Case ShowViewModeEnum.View
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's VisionAdministrator flag; design time shows False.
  ''' </summary>
  <VSEditor("tblTeacher", "VisionAdministrator")> _
  Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      Return TeacherID_TeacherLK?.VisionAdministrator
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_VisionAdministrator, language key VisionAdministrator.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionAdministrator_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_VisionAdministrator", s) Then
        s = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Shown in every view mode under Notspecified; only a user-code Hide removes it.
  ''' </summary>
  Public ReadOnly Property TeacherID_VisionAdministrator_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vm = ViewMode
          Select Case vm
            Case ShowViewModeEnum.View
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DBSCheck date; Nothing when not recorded or no teacher entry is
  ''' resolved.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheck")> _
  Public ReadOnly Property TeacherID_DBSCheck As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.DBSCheck
    End Get
  End Property

  ''' <summary>
  ''' Hook text wins; otherwise a present date uses the culture pattern and a missing one yields an
  ''' empty string.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSCheck", s) Then
        If TeacherID_DBSCheck IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DBSCheck; language key and fallback text are both DBSCheck.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheck", s) Then
        s = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheck_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DBSCheck Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DBSCheckSubmit date.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckSubmit")> _
  Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.DBSCheckSubmit
    End Get
  End Property

  ''' <summary>
  ''' Formats a present date with the culture pattern; an absent date returns the empty s.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSCheckSubmit", s) Then
        If TeacherID_DBSCheckSubmit IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DBSCheckSubmit, language key DBSCheckSubmit.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheckSubmit", s) Then
        s = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DBSCheckSubmit Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DBSCheckRef text, declared with MaxLength 30.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)> _
  Public ReadOnly Property TeacherID_DBSCheckRef As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DBSCheckRef Value)"
      End If
      Return TeacherID_TeacherLK?.DBSCheckRef
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DBSCheckRef, language key DBSCheckRef.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckRef_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheckRef", s) Then
        s = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckRef_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DBSCheckRef = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DBSFormSentToContactDate; Nothing when unset.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSFormSentToContactDate")> _
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.DBSFormSentToContactDate
    End Get
  End Property

  ''' <summary>
  ''' Hook text wins; otherwise a present date is formatted and a missing one gives an empty string.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", s) Then
        If TeacherID_DBSFormSentToContactDate IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DBSFormSentToContactDate, language key DBSFormSentToContactDate.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", s) Then
        s = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DBSFormSentToContactDate Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DBSFormReturnedFromContactDate; Nothing when unset.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")> _
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.DBSFormReturnedFromContactDate
    End Get
  End Property

  ''' <summary>
  ''' Same formatting rule as the other lookup dates: hook text, then the culture pattern, then an
  ''' empty string.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", s) Then
        If TeacherID_DBSFormReturnedFromContactDate IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DBSFormReturnedFromContactDate, language key
  ''' DBSFormReturnedFromContactDate.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", s) Then
        s = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's DBSCheckNotes, declared with MaxLength 255.
  ''' </summary>
  <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)> _
  Public ReadOnly Property TeacherID_DBSCheckNotes As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(DBSCheckNotes Value)"
      End If
      Return TeacherID_TeacherLK?.DBSCheckNotes
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_DBSCheckNotes, language key DBSCheckNotes.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckNotes_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", s) Then
        s = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing notes hide the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_DBSCheckNotes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_DBSCheckNotes = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's EWCRegistrationExpires date.
  ''' </summary>
  <VSEditor("tblTeacher", "EWCRegistrationExpires")> _
  Public ReadOnly Property TeacherID_EWCRegistrationExpires As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.EWCRegistrationExpires
    End Get
  End Property

  ''' <summary>
  ''' Present dates use the culture pattern; absent ones give an empty string unless a hook supplied
  ''' text.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationExpires_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_EWCRegistrationExpires", s) Then
        If TeacherID_EWCRegistrationExpires IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_EWCRegistrationExpires)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_EWCRegistrationExpires, language key EWCRegistrationExpires.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationExpires_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_EWCRegistrationExpires", s) Then
        s = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationExpires_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationExpires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_EWCRegistrationExpires Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's EWCRegistrationCategory as an Integer bit set whose bits are the
  ''' TeacherModel.EWCRegistrationCategoryEnum values; design time returns 0, meaning no bits set.
  ''' </summary>
  <VSEditor("tblTeacher", "EWCRegistrationCategory")> _
  Public ReadOnly Property TeacherID_EWCRegistrationCategory As Integer
    Get
      If Bootstrapper.IsDesignMode Then
        Return 0
      End If
      Return TeacherID_TeacherLK?.EWCRegistrationCategory
    End Get
  End Property

  ''' <summary>
  ''' Builds readable text for the flags set in TeacherID_EWCRegistrationCategory when no user hook
  ''' supplies it. Each flag is tested with a bitwise And against its enum value, and matches are
  ''' appended in the fixed order of the checks below, joined by " And ". For example, a value with
  ''' the SchoolTeacher and FETeacher bits set gives "SchoolTeacher And FE Teacher"; a value of 0
  ''' matches nothing and returns an empty string.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_EWCRegistrationCategory", s) Then
        ' A nonzero And result means this bit is present in the value, whatever other bits are
        ' also set.
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.None)) <> 0 Then
          ' The separator is added only when text already exists, so the first match never gets a
          ' leading " And ".
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "None"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.SchoolTeacher)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          ' This entry appends the enum name exactly as written, without spaces, unlike most
          ' display texts in this list.
          s = s & "SchoolTeacher"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionLearningSupportWorker)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          ' Later checks append after this text, so the output order follows the statements, not
          ' the numeric order of the flags.
          s = s & "Independent Special Post-16 Institution Learning Support Worker"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.YouthWorker)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "Youth Worker"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.PrincipalsAndSeniorLeadersInFE)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "Principals and senior leaders in further education"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.IndependantSchoolTeacher)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          ' Appended exactly as the enum member is spelled, without spaces.
          s = s & "IndependantSchoolTeacher"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.FELearningSupportWorker)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "FE Learning Support Worker"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.SchoolLearningSupportWorker)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "School Learning Support Worker"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.AdultLearningPractitioners)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "Adult learning practitioners"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.IndependentSpecialPost16InstitutionTeacher)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "Independent Special Post-16 Institution Teacher"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.YouthSupportWorker)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "Youth Support Worker"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.IndependentSchoolLearningSupportWorker)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "Independent School Learning Support Worker"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.WorkBasedLearningPractitioner)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          s = s & "Work Based Learning Practitioner"
        End If
        If (TeacherID_EWCRegistrationCategory And CInt(TeacherModel.EWCRegistrationCategoryEnum.FETeacher)) <> 0 Then
          If s <> "" Then
            s = s & " And "
          End If
          ' The last check; with no hook text and no matching bit, s is still the empty string
          ' here.
          s = s & "FE Teacher"
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_EWCRegistrationCategory, language key EWCRegistrationCategory.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_EWCRegistrationCategory", s) Then
        s = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' In View mode a category of 0, meaning no flags set, hides the field; edit modes show it so
  ''' flags can be seen.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_EWCRegistrationCategory = 0 Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Per-flag visibility for the None option, keyed TeacherID_EWCRegistrationCategory_None. Unlike
  ''' the field-level rule, Notspecified returns True with no view-mode or value test, and the
  ''' per-flag properties below follow the same pattern with their own keys.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_None_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_None")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the SchoolTeacher option; shown unless user code returns Hide or an unlisted
  ''' result.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolTeacher_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the IndependentSpecialPost16InstitutionLearningSupportWorker option, keyed by
  ''' that name under the TeacherID_EWCRegistrationCategory_ prefix.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the YouthWorker option; Notspecified shows it regardless of whether the bit is
  ''' set.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthWorker_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the PrincipalsAndSeniorLeadersInFE option; only user code can hide it.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the IndependantSchoolTeacher option; the key keeps the enum member's spelling,
  ''' so user code must use it as written.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependantSchoolTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the FELearningSupportWorker option; shown under Notspecified.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_FELearningSupportWorker_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FELearningSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the SchoolLearningSupportWorker option; shown under Notspecified.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_SchoolLearningSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the AdultLearningPractitioners option; shown under Notspecified.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_AdultLearningPractitioners_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_AdultLearningPractitioners")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the IndependentSpecialPost16InstitutionTeacher option; shown under Notspecified.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the YouthSupportWorker option; shown under Notspecified.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_YouthSupportWorker_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_YouthSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the IndependentSchoolLearningSupportWorker option; shown under Notspecified.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the WorkBasedLearningPractitioner option; shown under Notspecified.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_WorkBasedLearningPractitioner")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property
  ''' <summary>
  ''' Visibility of the FETeacher option; shown under Notspecified, hidden only by user code.
  ''' </summary>
  Public ReadOnly Property TeacherID_EWCRegistrationCategory_FETeacher_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EWCRegistrationCategory_FETeacher")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's SafeguardingTraining date; Nothing when unset or no teacher entry
  ''' is resolved.
  ''' </summary>
  <VSEditor("tblTeacher", "SafeguardingTraining")> _
  Public ReadOnly Property TeacherID_SafeguardingTraining As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.SafeguardingTraining
    End Get
  End Property

  ''' <summary>
  ''' Hook text wins; otherwise a present date is formatted and an absent one gives an empty string.
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingTraining_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_SafeguardingTraining", s) Then
        If TeacherID_SafeguardingTraining IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_SafeguardingTraining)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_SafeguardingTraining, language key SafeguardingTraining.
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingTraining_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_SafeguardingTraining", s) Then
        s = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingTraining_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_SafeguardingTraining")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_SafeguardingTraining Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's LastObservation date.
  ''' </summary>
  <VSEditor("tblTeacher", "LastObservation")> _
  Public ReadOnly Property TeacherID_LastObservation As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.LastObservation
    End Get
  End Property

  ''' <summary>
  ''' Present dates use the UI culture pattern; absent ones return the empty s.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_LastObservation", s) Then
        If TeacherID_LastObservation IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_LastObservation, language key LastObservation.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_LastObservation", s) Then
        s = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_LastObservation")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_LastObservation Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's NINumber text, declared with MaxLength 20.
  ''' </summary>
  <VSEditor("tblTeacher", "NINumber", MaxLength:=20)> _
  Public ReadOnly Property TeacherID_NINumber As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(NINumber Value)"
      End If
      Return TeacherID_TeacherLK?.NINumber
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_NINumber; language key and fallback text are both NINumber.
  ''' </summary>
  Public ReadOnly Property TeacherID_NINumber_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_NINumber", s) Then
        s = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_NINumber_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_NINumber")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_NINumber = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's JobRole key as a nullable Guid.
  ''' </summary>
  <VSEditor("tblTeacher", "JobRole")> _
  Public ReadOnly Property TeacherID_JobRole As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TeacherID_TeacherLK?.JobRole
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_JobRole, language key JobRole.
  ''' </summary>
  Public ReadOnly Property TeacherID_JobRole_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_JobRole", s) Then
        s = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode only when the key is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_JobRole_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_JobRole")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_JobRole Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's LastObservation1 date, a separate column from LastObservation.
  ''' </summary>
  <VSEditor("tblTeacher", "LastObservation1")> _
  Public ReadOnly Property TeacherID_LastObservation1 As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.LastObservation1
    End Get
  End Property

  ''' <summary>
  ''' Same rule as the other lookup dates: hook text, then the culture pattern, then an empty
  ''' string.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation1_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_LastObservation1", s) Then
        If TeacherID_LastObservation1 IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_LastObservation1)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_LastObservation1, language key LastObservation1 with fallback text Last
  ''' Observation 1.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation1_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_LastObservation1", s) Then
        s = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastObservation1_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_LastObservation1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_LastObservation1 Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's SafeguardingNotes, declared with MaxLength 255.
  ''' </summary>
  <VSEditor("tblTeacher", "SafeguardingNotes", MaxLength:=255)> _
  Public ReadOnly Property TeacherID_SafeguardingNotes As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(SafeguardingNotes Value)"
      End If
      Return TeacherID_TeacherLK?.SafeguardingNotes
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_SafeguardingNotes, language key SafeguardingNotes.
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingNotes_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_SafeguardingNotes", s) Then
        s = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing notes hide the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_SafeguardingNotes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_SafeguardingNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_SafeguardingNotes = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's ObservationNotes, declared with MaxLength 1000.
  ''' </summary>
  <VSEditor("tblTeacher", "ObservationNotes", MaxLength:=1000)> _
  Public ReadOnly Property TeacherID_ObservationNotes As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(ObservationNotes Value)"
      End If
      Return TeacherID_TeacherLK?.ObservationNotes
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_ObservationNotes, language key ObservationNotes.
  ''' </summary>
  Public ReadOnly Property TeacherID_ObservationNotes_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_ObservationNotes", s) Then
        s = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing notes hide the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_ObservationNotes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_ObservationNotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_ObservationNotes = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's PLIExpires date.
  ''' </summary>
  <VSEditor("tblTeacher", "PLIExpires")> _
  Public ReadOnly Property TeacherID_PLIExpires As Date?
    Get
      If Bootstrapper.IsDesignMode Then
        Return CDate("01-Jan-2000")
      End If
      Return TeacherID_TeacherLK?.PLIExpires
    End Get
  End Property

  ''' <summary>
  ''' Formats a present date with the culture pattern; a missing one gives an empty string unless a
  ''' hook supplied text.
  ''' </summary>
  Public ReadOnly Property TeacherID_PLIExpires_Formatted() As String
    Get
      Dim s As String = ""
      If Not UserGetFormattedValue("TeacherID_PLIExpires", s) Then
        If TeacherID_PLIExpires IsNot Nothing Then
          Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_PLIExpires)
        End If
      End If
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_PLIExpires; language key and fallback text are both PLIExpires.
  ''' </summary>
  Public ReadOnly Property TeacherID_PLIExpires_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_PLIExpires", s) Then
        s = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Hides in View mode when the date is Nothing.
  ''' </summary>
  Public ReadOnly Property TeacherID_PLIExpires_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_PLIExpires")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_PLIExpires Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's PLINotes, declared with MaxLength 255.
  ''' </summary>
  <VSEditor("tblTeacher", "PLINotes", MaxLength:=255)> _
  Public ReadOnly Property TeacherID_PLINotes As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PLINotes Value)"
      End If
      Return TeacherID_TeacherLK?.PLINotes
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_PLINotes; language key and fallback text are both PLINotes.
  ''' </summary>
  Public ReadOnly Property TeacherID_PLINotes_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_PLINotes", s) Then
        s = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing notes hide the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_PLINotes_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_PLINotes")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_PLINotes = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's EmergencyContactName, declared with MaxLength 100.
  ''' </summary>
  <VSEditor("tblTeacher", "EmergencyContactName", MaxLength:=100)> _
  Public ReadOnly Property TeacherID_EmergencyContactName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(EmergencyContactName Value)"
      End If
      Return TeacherID_TeacherLK?.EmergencyContactName
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_EmergencyContactName, language key EmergencyContactName.
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactName_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_EmergencyContactName", s) Then
        s = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_EmergencyContactName = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's EmergencyContactTelNo, declared with MaxLength 20.
  ''' </summary>
  <VSEditor("tblTeacher", "EmergencyContactTelNo", MaxLength:=20)> _
  Public ReadOnly Property TeacherID_EmergencyContactTelNo As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(EmergencyContactTelNo Value)"
      End If
      Return TeacherID_TeacherLK?.EmergencyContactTelNo
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_EmergencyContactTelNo, language key EmergencyContactTelNo.
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactTelNo_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_EmergencyContactTelNo", s) Then
        s = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactTelNo_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactTelNo")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_EmergencyContactTelNo = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the teacher's EmergencyContactEmail, declared with MaxLength 100.
  ''' </summary>
  <VSEditor("tblTeacher", "EmergencyContactEmail", MaxLength:=100)> _
  Public ReadOnly Property TeacherID_EmergencyContactEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(EmergencyContactEmail Value)"
      End If
      Return TeacherID_TeacherLK?.EmergencyContactEmail
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_EmergencyContactEmail, language key EmergencyContactEmail.
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactEmail_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_EmergencyContactEmail", s) Then
        s = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_EmergencyContactEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_EmergencyContactEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_EmergencyContactEmail = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Caption for the teacher's Archive field: user override key TeacherID_Archive, language key
  ''' Archive.
  ''' </summary>
  Public ReadOnly Property TeacherID_Archive_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_Archive", s) Then
        s = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Shown in every view mode under Notspecified; only a user-code Hide removes it.
  ''' </summary>
  Public ReadOnly Property TeacherID_Archive_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Archive")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vm = ViewMode
          Select Case vm
            Case ShowViewModeEnum.View
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of Title, mapped to tblContact rather than tblTeacher yet still read from the same
  ''' teacher lookup entry; declared MaxLength 10.
  ''' </summary>
  <VSEditor("tblContact", "Title", MaxLength:=10)> _
  Public ReadOnly Property TeacherID_Title As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Title Value)"
      End If
      Return TeacherID_TeacherLK?.Title
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_Title, language key Title.
  ''' </summary>
  Public ReadOnly Property TeacherID_Title_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_Title", s) Then
        s = XperiosLanguage.GetLanguageString("Title", "Title")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_Title_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Title")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_Title = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact FirstName, declared with MaxLength 30; Nothing when no teacher entry
  ''' is resolved.
  ''' </summary>
  <VSEditor("tblContact", "FirstName", MaxLength:=30)> _
  Public ReadOnly Property TeacherID_FirstName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(FirstName Value)"
      End If
      Return TeacherID_TeacherLK?.FirstName
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_FirstName, language key FirstName.
  ''' </summary>
  Public ReadOnly Property TeacherID_FirstName_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_FirstName", s) Then
        s = XperiosLanguage.GetLanguageString("FirstName", "First Name")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_FirstName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_FirstName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_FirstName = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact LastName, declared with MaxLength 30.
  ''' </summary>
  <VSEditor("tblContact", "LastName", MaxLength:=30)> _
  Public ReadOnly Property TeacherID_LastName As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(LastName Value)"
      End If
      Return TeacherID_TeacherLK?.LastName
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_LastName, language key LastName.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastName_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_LastName", s) Then
        s = XperiosLanguage.GetLanguageString("LastName", "Last Name")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_LastName_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_LastName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_LastName = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact Email, declared with MaxLength 100, separate from WorkEmail below.
  ''' </summary>
  <VSEditor("tblContact", "Email", MaxLength:=100)> _
  Public ReadOnly Property TeacherID_Email As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Email Value)"
      End If
      Return TeacherID_TeacherLK?.Email
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_Email, language key Email.
  ''' </summary>
  Public ReadOnly Property TeacherID_Email_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_Email", s) Then
        s = XperiosLanguage.GetLanguageString("Email", "Email")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_Email_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Email")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_Email = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact WorkEmail, declared with MaxLength 100.
  ''' </summary>
  <VSEditor("tblContact", "WorkEmail", MaxLength:=100)> _
  Public ReadOnly Property TeacherID_WorkEmail As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(WorkEmail Value)"
      End If
      Return TeacherID_TeacherLK?.WorkEmail
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_WorkEmail, language key WorkEmail.
  ''' </summary>
  Public ReadOnly Property TeacherID_WorkEmail_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_WorkEmail", s) Then
        s = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_WorkEmail_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_WorkEmail = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact Mobile1, declared with MaxLength 20.
  ''' </summary>
  <VSEditor("tblContact", "Mobile1", MaxLength:=20)> _
  Public ReadOnly Property TeacherID_Mobile1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Mobile1 Value)"
      End If
      Return TeacherID_TeacherLK?.Mobile1
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_Mobile1, language key Mobile1 with fallback text Mobile 1.
  ''' </summary>
  Public ReadOnly Property TeacherID_Mobile1_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_Mobile1", s) Then
        s = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_Mobile1_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_Mobile1 = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact AddressLine1, declared with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine1", MaxLength:=50)> _
  Public ReadOnly Property TeacherID_AddressLine1 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine1 Value)"
      End If
      Return TeacherID_TeacherLK?.AddressLine1
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_AddressLine1, language key AddressLine1.
  ''' </summary>
  Public ReadOnly Property TeacherID_AddressLine1_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_AddressLine1", s) Then
        s = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_AddressLine1_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_AddressLine1 = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact AddressLine2, declared with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "AddressLine2", MaxLength:=50)> _
  Public ReadOnly Property TeacherID_AddressLine2 As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(AddressLine2 Value)"
      End If
      Return TeacherID_TeacherLK?.AddressLine2
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_AddressLine2, language key AddressLine2.
  ''' </summary>
  Public ReadOnly Property TeacherID_AddressLine2_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_AddressLine2", s) Then
        s = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_AddressLine2_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_AddressLine2 = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact Town, declared with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "Town", MaxLength:=50)> _
  Public ReadOnly Property TeacherID_Town As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(Town Value)"
      End If
      Return TeacherID_TeacherLK?.Town
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_Town, language key Town.
  ''' </summary>
  Public ReadOnly Property TeacherID_Town_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_Town", s) Then
        s = XperiosLanguage.GetLanguageString("Town", "Town")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_Town_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_Town")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_Town = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact County, declared with MaxLength 50.
  ''' </summary>
  <VSEditor("tblContact", "County", MaxLength:=50)> _
  Public ReadOnly Property TeacherID_County As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(County Value)"
      End If
      Return TeacherID_TeacherLK?.County
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_County, language key County.
  ''' </summary>
  Public ReadOnly Property TeacherID_County_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_County", s) Then
        s = XperiosLanguage.GetLanguageString("County", "County")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_County_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_County")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_County = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact PostCode, declared with MaxLength 10.
  ''' </summary>
  <VSEditor("tblContact", "PostCode", MaxLength:=10)> _
  Public ReadOnly Property TeacherID_PostCode As String
    Get
      If Bootstrapper.IsDesignMode Then
        Return "(PostCode Value)"
      End If
      Return TeacherID_TeacherLK?.PostCode
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_PostCode, language key PostCode.
  ''' </summary>
  Public ReadOnly Property TeacherID_PostCode_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_PostCode", s) Then
        s = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' Blank or Nothing hides the field in View mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_PostCode_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_PostCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              If TeacherID_PostCode = "" Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of a nullable contact key from tblContact; design time returns a fixed placeholder
  ''' key.
  ''' </summary>
  <VSEditor("tblContact", "ZendevioContactID")> _
  Public ReadOnly Property TeacherID_ZendevioContactID As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      End If
      Return TeacherID_TeacherLK?.ZendevioContactID
    End Get
  End Property

  ''' <summary>
  ''' Override and language keys follow the same prefixed and plain naming as the other contact
  ''' fields.
  ''' </summary>
  Public ReadOnly Property TeacherID_ZendevioContactID_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_ZendevioContactID", s) Then
        s = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
      End If
      Return s
    End Get
  End Property
  Public ReadOnly Property TeacherID_ZendevioContactID_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Select Case ViewMode
            Case ShowViewModeEnum.View
              ' ZendevioContactID is a nullable key and hides in View mode only when it is
              ' Nothing.
              If TeacherID_ZendevioContactID Is Nothing Then
                Return False
              End If
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property


  ''' <summary>
  ''' Projection of the contact BlockAllCommunication flag; design time shows False.
  ''' </summary>
  <VSEditor("tblContact", "BlockAllCommunication")> _
  Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
    Get
      If Bootstrapper.IsDesignMode Then
        Return False
      End If
      Return TeacherID_TeacherLK?.BlockAllCommunication
    End Get
  End Property

  ''' <summary>
  ''' Override key TeacherID_BlockAllCommunication, language key BlockAllCommunication.
  ''' </summary>
  Public ReadOnly Property TeacherID_BlockAllCommunication_Label() As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("TeacherID_BlockAllCommunication", s) Then
        s = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
      End If
      Return s
    End Get
  End Property
  ''' <summary>
  ''' A flag has no empty state, so under Notspecified it is shown in every view mode.
  ''' </summary>
  Public ReadOnly Property TeacherID_BlockAllCommunication_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
          Dim vm = ViewMode
          Select Case vm
            Case ShowViewModeEnum.View
          End Select
          Return True
      End Select
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Loads the record only when no model is present yet; an already loaded item gets a fresh
  ''' ServerReplyContext without any server call, so repeated calls cost nothing.
  ''' </summary>
  Public Async Function EnsureItemLoadedAsync() As Threading.Tasks.Task(Of ServerReplyContext)
    If ItemModel IsNot Nothing Then
      Return New ServerReplyContext
    End If
    ' Passing 0 requests no dependants; the ID comes from the TeacherQualification property
    ' through the overload below.
    Return Await GetItemAsync(0)
  End Function


  ''' <summary>
  ''' Reloads using this item's own TeacherQualification key and the given dependants mask.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Return Await GetItemAsync(TeacherQualification, IncludeDependantsMask)
  End Function

  ''' <summary>
  ''' Load a TeacherQualificationModel From the server, Load all linked tables And store in Model.
  ''' </summary>
  Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stored on the instance first, before the update check and the fetch, because the rest of the
    ' load does not take the mask as an argument.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequiredAsync returns False the load stops here with an empty reply and the
    ' current model is kept.
    If Not Await UpdateRequiredAsync() Then
      Return New ServerReplyContext
    End If
    ' Standalone items load their own lookups; items in a collection read TeacherLK from the
    ' collection and skip this call.
    If ParentCollection Is Nothing Then
      Me.LookupsLoaded = Await LoadLookupsAsync()
    End If
    ' BeforeGetItem runs after lookups are ready and before the server fetch.
    BeforeGetItem()
    ' Fetches the model by ID through a new proxy; a failed reply is converted and returned
    ' unchanged.
    Dim rp = Await New TeacherQualificationProxy(UseMaster, False).GetTeacherQualificationModelAsync(ID)
    If Not rp.Success Then
      Return rp.ToServerReplyContext
    End If
    ' A successful reply with no model is turned into a failure with a not-found message naming
    ' the ID, so callers see Success False for a missing row.
    If rp.Model Is Nothing Then
      rp.ResultInformation = ""
      rp.Success = False
      rp.ErrorContext = New ErrorContext(String.Format("TeacherQualification with ID {0} not found", ID), "", "")
      Return rp.ToServerReplyContext
    End If
    ' The new model is assigned only after both checks pass, so a failed or empty fetch keeps the
    ' previous model.
    ItemModel = rp.Model
    ' The results of the linked-table load and AfterGetItemAsync are not inspected; the returned
    ' reply reflects the fetch alone.
    Dim rt = Await LoadLinkedTablesAsync()
    Dim r = Await AfterGetItemAsync()
    ' Cleared after the hooks, so a freshly loaded item reports no changes even if a hook set the
    ' flag.
    Modified = False
    Return rp.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Does no server work and completes at once with a fresh ServerReplyContext.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Threading.Tasks.Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function
  ''' <summary>
  ''' Called from GetItemAsync after the model is assigned; here it completes at once with a fresh
  ''' ServerReplyContext.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Threading.Tasks.Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' Save pipeline: user-code hook, proxy update of ItemModel, then the after hook. A failed reply
  ''' at any stage is returned at once and later stages do not run.
  ''' </summary>
  Public Overrides Async Function SaveDataAsync() As Threading.Tasks.Task(Of ServerReplyContext)
    Dim rr = Await BeforeUpdateUserCodeAsync()
    If Not rr.Success Then
      Return rr
    End If
    rr = Await New TeacherQualificationProxy(UseMaster, False).UpdateTeacherQualificationModelAsync(ItemModel)
    If Not rr.Success Then
      Return rr
    End If
    rr = Await AfterUpdateUserCodeAsync()
    ' Modified clears only when the after hook also succeeds; if that hook fails after a
    ' successful update call, the item stays marked modified.
    If rr.Success Then
      Modified = False
    End If
    Return rr
  End Function

  ''' <summary>
  ''' Fetches the teacher lookup list at most once per instance and then signals completion.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Threading.Tasks.Task(Of Boolean)
    If Not LookupsLoaded Then
      ' The flag is set before the first await, so a second call made while the fetch is still
      ' running skips the fetch rather than issuing another request.
      LookupsLoaded = True
      ' ConfigureAwait(False) lets the rest of this method continue on a thread-pool thread, so
      ' the TeacherLK assignment and the notifications below may be raised away from the calling
      ' thread.
      Dim rp = Await New TeacherProxy(UseMaster, False).TeacherLookupAsync("").ConfigureAwait(False)
      ' This local list shadows the TeacherLK property, which is why the assignments below go
      ' through Me.TeacherLK.
      Dim TeacherLK = New List(Of LKTeacherViewModel)
      If rp.Success Then
        For Each l In rp.ModelList
          ' Each lookup model from the reply is wrapped in its own LKTeacherViewModel.
          TeacherLK.Add(New LKTeacherViewModel With {.LKTeacherModel = l})
        Next
        Me.TeacherLK = TeacherLK
      Else
        ' On a failed fetch an empty list is stored, so bindings see an empty list rather than
        ' Nothing; the method still reports True.
        Me.TeacherLK = New List(Of LKTeacherViewModel)
      End If
      ' AvailableTeacherLK is derived from TeacherLK, so it is raised once the list is in place.
      RaisePropertyChanged("AvailableTeacherLK")
      RaisePropertyChanged("TeacherID_DisplayName")
    End If
    ' Runs on every call, including calls where the lookups were already loaded; the method
    ' returns True whether or not the fetch succeeded.
    Await LoadLookupsCompletedAsync()
    Return True
  End Function

End Class
