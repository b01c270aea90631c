' Presents one library item log row to a bound user interface by wrapping a LibraryItemLogModel.
' It exposes the contact, library item, log key, open time and rating fields, and gives each a
' label, tooltip, visibility and sometimes formatted-text companion. Editable setters write
' through to the model, then flag the model, this view model and (when attached) the parent
' collection as modified. Many read-only properties mirror columns of a linked contact and a
' linked library item through two lookup view models, and fall back to defaults when a lookup is
' Nothing. GetItemAsync loads lookups only when standalone and then fetches the row through
' LibraryItemLogProxy, SaveDataAsync sends it back between user-code hooks, and LoadLookupsAsync
' fills the library item lookup list at most once per instance.
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Partial Public Class LibraryItemLogViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Library item lookup list owned by this instance. The LibraryItemLK getter returns it only
    ''' when ParentCollection is Nothing; otherwise the collection's shared list is returned and
    ''' this field is not consulted.
    ''' </summary>
    Private m_LibraryItemLK As List(Of LKLibraryItemViewModel)
    Private m_ContactID_ContactLK As LKContactViewModel
    Private m_LibraryItem_LibraryItemLK As LKLibraryItemViewModel

    'ensure base properties are passed in correctly
    Public Sub New(ParentCollection As LibraryItemLogViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        ' Base state is assigned in this order before InitialiseViewModel runs, so initialisation
        ' already sees the parent, the model and the lookup view model. ParentViewModel uses ?. so
        ' a Nothing collection leaves it Nothing instead of throwing. Attach = True still requires
        ' a non-Nothing collection, because the Add below dereferences ParentCollection directly.
        MyBase.New()
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = ParentCollection?.ParentViewModel
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel
        ' Only attached instances join the collection's VmList. Each editable setter likewise sets
        ' ParentCollection.Modified only when Attached is True, so a detached instance never marks
        ' the collection as changed.
        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If
        ' Assigned here rather than read from ItemModel, and nothing in GetItemAsync or
        ' SaveDataAsync changes it afterwards, so a row fetched later still reports the
        ' constructor's value.
        Relationship = TortenixCoreEnums.XeroRelationship.NotSpecified
        Me.ItemTypeDsc = "LibraryItemLogs"
        ' Runs last so the base initialisation can rely on every field assigned above, including
        ' Attached and ComplexViewModel.
        Me.InitialiseViewModel()
    End Sub

    Public ReadOnly Property ParentCollection As LibraryItemLogViewModelCollection
        Get
            ' CType throws InvalidCastException if ParentListCollection holds some other
            ' collection type, and returns Nothing when it is Nothing. The constructor stores
            ' either a LibraryItemLogViewModelCollection or Nothing here.
            Return CType(ParentListCollection, LibraryItemLogViewModelCollection)
        End Get
    End Property

    Public Property ItemModel As LibraryItemLogModel
        Get
            ' Returns Nothing until a model is passed to the constructor or GetItemAsync assigns
            ' one. The editable field getters and setters below test for that Nothing before
            ' touching the model.
            Return CType(ItemModelBase, LibraryItemLogModel)
        End Get
        Set(value As LibraryItemLogModel)
            ' Writes ItemModelBase, which the getter casts back. GetItemAsync uses this setter for
            ' a freshly fetched row and clears Modified itself afterwards.
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Key of the linked contact row. The getter checks design mode first, so the designer receives
    ''' a fixed GUID and never touches a model. At run time it returns the model value, or Nothing
    ''' when no model is loaded.
    ''' </summary>
    <VSEditor("tblLibraryItemLog", "ContactID")>
    Public Property ContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ContactID
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            ' With no model loaded the assignment is dropped entirely: nothing is stored, no
            ' notification is raised and no modified flag is touched.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified at the end
                ' receives the value the field held before this assignment.
                Dim oldValue As Guid = ItemModel.ContactID
                ' Notifications fire only when ChangePropertyValue reports True.
                ' ContactID_ContactIDLK is raised alongside ContactID, so anything bound to that
                ' name refreshes together with the key.
                If Me.ChangePropertyValue(ItemModel.ContactID, value, "ContactID") Then
                    RaisePropertyChanged("ContactID")
                    RaisePropertyChanged("ContactID_ContactIDLK")
                End If
                ' This and the steps after it run on every assignment, including one that
                ' ChangePropertyValue reports as no change. Writing back the current ContactID
                ' therefore still marks the model, this view model and an attached collection as
                ' modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Last step, after every modified flag is set. It receives the property name, the
                ' old value captured above and True.
                Me.PropertyModified("ContactID", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc fills dsc and returns True when user code supplies a label.
            ' Otherwise the language table is asked for key ContactID, with the text after the
            ' comma used as its fallback.
            If Not UserGetLabelDsc("ContactID", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            ' Visibility comes from UserCodeCheckVisibility. Hide gives False, Show and
            ' Notspecified give True, and any other enum value gives False. Unlike
            ' OpenDateTime_Visible, this field has no View-mode emptiness test, so it shows even
            ' with no model.
            Select Case UserCodeCheckVisibility("ContactID")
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

    Public ReadOnly Property ContactID_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("ContactID")
            ' A non-empty user-defined tooltip wins. In VB a Nothing string also compares equal to
            ' "" with =, so a Nothing result from UserDefinedToolTip falls back to the language
            ' lookup as well.
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("ContactID_ToolTip", "Enter Contact ID")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Key of the linked library item. Editors choose it from AvailableLibraryItemLK, and the
    ''' LibraryItemLK setter raises a change for this property so a bound selector re-reads it when
    ''' the list is replaced.
    ''' </summary>
    <VSEditor("tblLibraryItemLog", "LibraryItem")>
    Public Property LibraryItem As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.LibraryItem
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.LibraryItem
                ' LibraryItem_LibraryItemLK is raised alongside LibraryItem, so bindings that show
                ' the linked item's columns can refresh when the key changes.
                If Me.ChangePropertyValue(ItemModel.LibraryItem, value, "LibraryItem") Then
                    RaisePropertyChanged("LibraryItem")
                    RaisePropertyChanged("LibraryItem_LibraryItemLK")
                End If
                ' The marking is unconditional. Assigning the same key twice calls MarkAsModified
                ' and PropertyModified twice, each time with the old value captured at the start
                ' of that assignment, while the PropertyChanged events depend only on what
                ' ChangePropertyValue returns.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("LibraryItem", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LibraryItem_Label As String
        Get
            Dim dsc As String = ""
            ' The override key passed to UserGetLabelDsc and the language key are both
            ' LibraryItem; the fallback text is used only when the language table has no entry.
            If Not UserGetLabelDsc("LibraryItem", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("LibraryItem", "Library Item")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Visible As Boolean
        Get
            ' No View-mode emptiness test here, so an unset LibraryItem key is still shown when
            ' user code leaves visibility at Notspecified.
            Select Case UserCodeCheckVisibility("LibraryItem")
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

    Public ReadOnly Property LibraryItem_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("LibraryItem")
            ' Same fallback order as the other tooltips: user text first, then language key
            ' LibraryItem_ToolTip with its default text.
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("LibraryItem_ToolTip", "Enter Library Item")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Primary key of the log row. GetItemAsync without an ID reads this property to choose the row
    ''' to fetch, so changing it before a reload changes which row is loaded.
    ''' </summary>
    <VSEditor("tblLibraryItemLog", "LibraryItemLog")>
    Public Property LibraryItemLog As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' The key comes straight from the model. When ItemModel is Nothing the Else branch
                ' below answers instead, and the parameterless GetItemAsync then requests that
                ' value.
                Return ItemModel.LibraryItemLog
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.LibraryItemLog
                ' Only LibraryItemLog itself is raised; no companion property in this class is
                ' derived from the key.
                If Me.ChangePropertyValue(ItemModel.LibraryItemLog, value, "LibraryItemLog") Then
                    RaisePropertyChanged("LibraryItemLog")
                End If
                ' As with the other editable fields, the row is marked modified even when
                ' ChangePropertyValue reports no change, so re-assigning the key still leads
                ' SaveDataAsync callers to see Modified as True.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("LibraryItemLog", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property LibraryItemLog_Label As String
        Get
            Dim dsc As String = ""
            ' Language key and override key are both LibraryItemLog.
            If Not UserGetLabelDsc("LibraryItemLog", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("LibraryItemLog", "Library Item Log")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItemLog_Visible As Boolean
        Get
            ' Shown under Notspecified in every view mode; only user code returning Hide, or an
            ' unexpected enum value, hides it.
            Select Case UserCodeCheckVisibility("LibraryItemLog")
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

    Public ReadOnly Property LibraryItemLog_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("LibraryItemLog")
            ' The tooltip language key is the property name with _ToolTip appended, a pattern
            ' shared by every editable field here.
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("LibraryItemLog_ToolTip", "Enter Library Item Log")
            End If
            Return tip
        End Get
    End Property

    Public ReadOnly Property OpenDateTime_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user-code formatted value takes priority. UserGetFormattedValue fills formatted
            ' and returns True when it supplies one.
            If Not UserGetFormattedValue("OpenDateTime", formatted) Then
                ' The format is a two-digit day, an abbreviated month name and a two-digit year,
                ' separated by hyphens. The month name comes from CurrentUICulture rather than
                ' CurrentCulture. With no model, OpenDateTime is Date.MinValue, which still
                ' formats to non-empty text.
                formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OpenDateTime)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Date field of the log row. Design mode returns a date parsed by CDate under the current
    ''' culture, run time returns the model value, and Date.MinValue stands for no model loaded,
    ''' which OpenDateTime_Visible relies on.
    ''' </summary>
    <VSEditor("tblLibraryItemLog", "OpenDateTime")>
    Public Property OpenDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OpenDateTime
            Else
                ' Date.MinValue is the marker that OpenDateTime_Visible compares against in View
                ' mode.
                Return Date.MinValue
            End If
        End Get
        Set(value As Date)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date = ItemModel.OpenDateTime
                ' OpenDateTime_Formatted is raised as well, so a text binding shows the new date
                ' instead of the old rendering.
                If Me.ChangePropertyValue(ItemModel.OpenDateTime, value, "OpenDateTime") Then
                    RaisePropertyChanged("OpenDateTime")
                    RaisePropertyChanged("OpenDateTime_Formatted")
                End If
                ' Dirty marking follows the same sequence as the other editable fields, including
                ' the unconditional MarkAsModified and the attached-only collection flag.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("OpenDateTime", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property OpenDateTime_Label As String
        Get
            Dim dsc As String = ""
            ' Language key OpenDateTime with a spaced fallback; the user-code override key is the
            ' same property name.
            If Not UserGetLabelDsc("OpenDateTime", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OpenDateTime", "Open Date Time")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OpenDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The View-mode test applies only under Notspecified; Show from user code
                    ' keeps the field visible even when the date is Date.MinValue.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Trace: no model loaded → getter returns Date.MinValue → View mode gives
                        ' False. The same state in any other ViewMode gives True from the Else
                        ' branch.
                        If OpenDateTime = Date.MinValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property OpenDateTime_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("OpenDateTime")
            ' An empty or Nothing user tooltip falls back to the language entry
            ' OpenDateTime_ToolTip.
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("OpenDateTime_ToolTip", "Enter Open Date Time")
            End If
            Return tip
        End Get
    End Property

    ''' <summary>
    ''' Rating is a Byte, so values outside 0 to 255 cannot reach the setter without a conversion
    ''' error at the caller. With no model the getter reports 0, and design mode reports 1.
    ''' </summary>
    <VSEditor("tblLibraryItemLog", "Rating")>
    Public Property Rating As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.Rating
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.Rating
                ' Only Rating is raised. This byte rating has no formatted companion, unlike
                ' LibraryItem_Rating further down, which is a Single with a culture-formatted
                ' string.
                If Me.ChangePropertyValue(ItemModel.Rating, value, "Rating") Then
                    RaisePropertyChanged("Rating")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The old value passed to PropertyModified is the Byte read before
                ' ChangePropertyValue ran.
                Me.PropertyModified("Rating", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Rating_Label As String
        Get
            Dim dsc As String = ""
            ' Language key Rating is also used by LibraryItem_Rating_Label, so both labels show
            ' the same text unless user code overrides one of the two property-specific keys.
            If Not UserGetLabelDsc("Rating", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Rating_Visible As Boolean
        Get
            ' A rating of 0 is not hidden here; only user code can hide this field.
            Select Case UserCodeCheckVisibility("Rating")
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

    Public ReadOnly Property Rating_ToolTip As String
        Get
            Dim tip As String = UserDefinedToolTip("Rating")
            ' Tooltip language key Rating_ToolTip with its default text as fallback.
            If tip = "" Then
                tip = XperiosLanguage.GetLanguageString("Rating_ToolTip", "Enter Rating")
            End If
            Return tip
        End Get
    End Property

    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Delegates to the collection's root. A standalone instance with no collection reports
            ' Nothing rather than itself.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    Public Property LibraryItemLK As List(Of LKLibraryItemViewModel)
        Get
            ' When a parent collection exists its list is returned, so the rows of one collection
            ' share one lookup list. GetItemAsync calls LoadLookupsAsync only when there is no
            ' collection, which keeps the two sources apart.
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.LibraryItemLK
            Else
                Return m_LibraryItemLK
            End If
        End Get
        Set(value As List(Of LKLibraryItemViewModel))
            ' m_LibraryItemLK and the new list are passed to ChangePropertyValue regardless of
            ' parent state. LibraryItem is raised when it reports a change, so the selected key
            ' re-evaluates against the new list. With a parent collection present the getter above
            ' keeps returning the collection's list.
            If Me.ChangePropertyValue(m_LibraryItemLK, value, "") Then
                RaisePropertyChanged("LibraryItem")
            End If
        End Set
    End Property

    Public ReadOnly Property AvailableLibraryItemLK As List(Of LKLibraryItemViewModel)
        Get
            ' GetAvailableLK is asked first. A non-Nothing sequence is copied with ToList, so each
            ' get of this property returns a new list instance.
            Dim available As IEnumerable(Of LKLibraryItemViewModel) = Me.GetAvailableLK(Of LKLibraryItemViewModel)()
            If available IsNot Nothing Then
                Return available.ToList()
            ElseIf LibraryItemLK IsNot Nothing Then
                Return Me.FilterLookup(Of LKLibraryItemViewModel)("LibraryItem", LibraryItemLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the linked contact's name. None of the contact columns below can be set
    ''' through this view model; they change only when ContactID_ContactLK changes.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property ContactID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' ?. means a Nothing ContactID_ContactLK gives a Nothing string instead of an
                ' exception. The lookup is re-read on every get, and nothing is cached in this
                ' class.
                Return ContactID_ContactLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Label As String
        Get
            Dim dsc As String = ""
            ' The override key keeps the ContactID_ prefix but the language key drops it, so this
            ' label shares the language entry ContactName with any other ContactName label.
            If Not UserGetLabelDsc("ContactID_ContactName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so a missing contact lookup
                        ' hides this field in View mode just as an empty name does. Trace:
                        ' ContactID_ContactLK is Nothing → ContactID_ContactName is Nothing →
                        ' Nothing = "" is True → False.
                        If ContactID_ContactName = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(…, False) turns the Nothing produced by a missing lookup into False, so this
                ' Boolean never returns Nothing and a missing contact reads as not an individual.
                Return If(ContactID_ContactLK?.Individual, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Individual", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean columns skip the View-mode emptiness test, so a False value,
                    ' including the False from a missing lookup, is still shown.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property ContactID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' Same ?. pattern as ContactName. In design mode the fixed literal is returned,
                ' which is non-empty and so keeps the field visible in View mode inside the
                ' designer.
                Return ContactID_ContactLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Title", dsc) Then
                ' The language key Title is shared with LibraryItem_Title_Label; only the override
                ' keys ContactID_Title and LibraryItem_Title differ, so user code can label the
                ' two fields apart.
                dsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode an empty or Nothing title hides the field; in any other
                        ' ViewMode it is shown even when the contact has no title.
                        If ContactID_Title = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                ' The fixed design-time text is non-empty, so ContactID_FirstName_Visible
                ' evaluates True in the designer even in View mode.
                Return "(FirstName Value)"
            Else
                Return ContactID_ContactLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_FirstName", dsc) Then
                ' Language key FirstName with fallback text "First Name"; an override for
                ' ContactID_FirstName from UserGetLabelDsc takes priority.
                dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only the exact empty string or Nothing hides the field; a non-empty name
                        ' of any length gives True.
                        If ContactID_FirstName = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                ' The middle name comes from the same contact lookup as the other name parts, so
                ' all of them turn Nothing together when ContactID_ContactLK is Nothing.
                Return ContactID_ContactLK?.MiddleName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_MiddleName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_MiddleName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_MiddleName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty MiddleName under Notspecified hides in View mode and shows
                        ' elsewhere. User code returning Show overrides that and keeps it visible
                        ' while empty.
                        If ContactID_MiddleName = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' Each get calls the ContactID_ContactLK accessor again, and the visibility check
                ' below calls this getter once per evaluation.
                Return ContactID_ContactLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_LastName", dsc) Then
                ' Language key LastName, fallback "Last Name".
                dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same View-mode rule as the other string columns. The check reads
                        ' ContactID_LastName, so in design mode the fixed literal keeps it
                        ' visible.
                        If ContactID_LastName = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(KnownAs Value)"
            Else
                ' KnownAs is passed through as stored in the contact lookup, with no trimming.
                Return ContactID_ContactLK?.KnownAs
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_KnownAs_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_KnownAs", dsc) Then
                ' Language key KnownAs with fallback "Known As"; the override key is
                ' ContactID_KnownAs.
                dsc = XperiosLanguage.GetLanguageString("KnownAs", "Known As")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_KnownAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_KnownAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A KnownAs holding only spaces is not equal to "" and stays visible in
                        ' View mode.
                        If ContactID_KnownAs = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' Returned exactly as the lookup holds it; this getter does no format checking.
                Return ContactID_ContactLK?.Email
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Email_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Email", dsc) Then
                ' Language key Email; the override key ContactID_Email is distinct from
                ' ContactID_WorkEmail, so the two can be relabelled separately.
                dsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Email and WorkEmail are tested separately, so a contact with only a work
                        ' address shows WorkEmail and hides Email in View mode.
                        If ContactID_Email = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                ' Second address column of the contact, read from the same lookup as Email.
                Return ContactID_ContactLK?.WorkEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_WorkEmail_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_WorkEmail", dsc) Then
                ' Language key WorkEmail, fallback "Work Email".
                dsc = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or when the contact lookup is Nothing.
                        If ContactID_WorkEmail = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(WebSiteURL Value)"
            Else
                ' Plain string. The attribute gives MaxLength 256, wider than the 100 used for the
                ' email columns.
                Return ContactID_ContactLK?.WebSiteURL
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_WebSiteURL", dsc) Then
                ' Language key WebSiteURL with fallback "Web Site URL".
                dsc = XperiosLanguage.GetLanguageString("WebSiteURL", "Web Site URL")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_WebSiteURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_WebSiteURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The View-mode test is a plain string comparison; the content is not
                        ' checked for being a well-formed address.
                        If ContactID_WebSiteURL = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Phone columns are strings (MaxLength 20 on the attribute) and are passed through
                ' unchanged, with no number formatting applied here.
                Return ContactID_ContactLK?.LandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_LandLine1", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each phone column is tested on its own, so a contact with only LandLine2
                        ' shows that field and hides LandLine1 in View mode.
                        If ContactID_LandLine1 = "" Then Return False Else Return True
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
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine2 Value)"
            Else
                ' Second landline, same lookup and same Nothing behaviour as LandLine1.
                Return ContactID_ContactLK?.LandLine2
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_LandLine2", dsc) Then
                ' Language key LandLine2; the digit in the key keeps it apart from the LandLine1
                ' entry.
                dsc = XperiosLanguage.GetLanguageString("LandLine2", "Land Line 2")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_LandLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_LandLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or missing → hidden in View mode; shown in every other mode.
                        If ContactID_LandLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' First mobile number from the contact lookup.
                Return ContactID_ContactLK?.Mobile1
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Mobile1", dsc) Then
                ' Language key Mobile1, fallback "Mobile 1".
                dsc = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Trace in View mode with Notspecified: lookup present and Mobile1
                        ' non-empty → True; lookup Nothing → Mobile1 Nothing → equals "" → False.
                        If ContactID_Mobile1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Mobile2", MaxLength:=20)>
    Public ReadOnly Property ContactID_Mobile2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile2 Value)"
            Else
                ' Second mobile number; ?. yields Nothing when the lookup is missing.
                Return ContactID_ContactLK?.Mobile2
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Mobile2", dsc) Then
                ' Language key Mobile2, fallback "Mobile 2".
                dsc = XperiosLanguage.GetLanguageString("Mobile2", "Mobile 2")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Mobile2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Mobile2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same per-field View-mode rule, independent of Mobile1.
                        If ContactID_Mobile2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' First address line, MaxLength 50 on the attribute, read straight from the
                ' contact lookup.
                Return ContactID_ContactLK?.AddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_AddressLine1", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Address parts are tested separately, so a partly filled address shows
                        ' only its non-empty lines in View mode.
                        If ContactID_AddressLine1 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property ContactID_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' Second address line; Nothing when the contact lookup is Nothing.
                Return ContactID_ContactLK?.AddressLine2
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_AddressLine2", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty AddressLine2 hides in View mode even when AddressLine1 is shown.
                        If ContactID_AddressLine2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property ContactID_Town As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                ' Town string from the contact lookup.
                Return ContactID_ContactLK?.Town
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Town", dsc) Then
                ' Language key and fallback text are both Town.
                dsc = XperiosLanguage.GetLanguageString("Town", "Town")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' View mode hides an empty town; other modes always show it under
                        ' Notspecified.
                        If ContactID_Town = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property ContactID_County As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(County Value)"
            Else
                ' County string from the contact lookup.
                Return ContactID_ContactLK?.County
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_County", dsc) Then
                ' Language key County, same fallback text.
                dsc = XperiosLanguage.GetLanguageString("County", "County")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same View-mode emptiness rule as the other address parts.
                        If ContactID_County = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property ContactID_PostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Post code string (MaxLength 10 on the attribute), passed through without
                ' reformatting.
                Return ContactID_ContactLK?.PostCode
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_PostCode", dsc) Then
                ' Language key PostCode, fallback "Post Code".
                dsc = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or when no contact lookup is available.
                        If ContactID_PostCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "CountryCode", MaxLength:=3)>
    Public ReadOnly Property ContactID_CountryCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CountryCode Value)"
            Else
                ' Country code string with MaxLength 3 on the attribute; no validation against a
                ' list of codes happens here.
                Return ContactID_ContactLK?.CountryCode
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_CountryCode", dsc) Then
                ' Language key CountryCode, fallback "Country Code".
                dsc = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_CountryCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CountryCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same per-field View-mode rule as the other contact strings.
                        If ContactID_CountryCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "CreatedDate")>
    Public ReadOnly Property ContactID_CreatedDate As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' If(…, Date.MinValue) turns a missing lookup into Date.MinValue, so this property
                ' never returns Nothing and ContactID_CreatedDate_Visible can test against
                ' Date.MinValue.
                Return If(ContactID_ContactLK?.CreatedDate, Date.MinValue)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("ContactID_CreatedDate", formatted) Then
                ' Formats whatever the getter returns, including Date.MinValue for a missing
                ' lookup, so this string is never empty unless user code supplies one. It uses the
                ' same UI-culture day-month-year pattern as OpenDateTime_Formatted.
                formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_CreatedDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_CreatedDate", dsc) Then
                ' Language key CreatedDate, fallback "Created Date".
                dsc = XperiosLanguage.GetLanguageString("CreatedDate", "Created Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_CreatedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CreatedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Trace: lookup Nothing → Date.MinValue → View mode gives False, even
                        ' though ContactID_CreatedDate_Formatted still produces text.
                        If ContactID_CreatedDate = Date.MinValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ActiveToDate")>
    Public ReadOnly Property ContactID_ActiveToDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' ?. on the nullable date yields Nothing both when the lookup is missing and when
                ' the contact has no ActiveToDate. The design-mode Date converts to a Date? that
                ' has a value.
                Return ContactID_ContactLK?.ActiveToDate
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("ContactID_ActiveToDate", formatted) Then
                ' The HasValue guard leaves formatted as "" when there is no date, unlike
                ' ContactID_CreatedDate_Formatted, which always produces text.
                If ContactID_ActiveToDate.HasValue Then
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_ActiveToDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_ActiveToDate", dsc) Then
                ' Language key ActiveToDate, fallback "Active To Date".
                dsc = XperiosLanguage.GetLanguageString("ActiveToDate", "Active To Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_ActiveToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ActiveToDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nullable columns are tested with HasValue rather than compared with a
                        ' sentinel, so any stored date, however early, is shown in View mode.
                        If Not ContactID_ActiveToDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property ContactID_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                ' Integer category from the contact lookup, 0 when the lookup is Nothing.
                Return If(ContactID_ContactLK?.ContactCategory, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("ContactID_ContactCategory", formatted) Then
                ' The listed values are single powers of two, matched exactly. A user-code
                ' formatted value still takes priority over this table.
                Select Case ContactID_ContactCategory
                    Case 0
                        formatted = "None"
                    Case 1
                        formatted = "User"
                    Case 2
                        formatted = "Debtor"
                    Case 4
                        formatted = "Creditor"
                    Case 8
                        formatted = "School"
                    Case 16
                        formatted = "Centre"
                    Case 32
                        formatted = "Teacher"
                    Case 64
                        formatted = "Booker"
                    Case 128
                        formatted = "Prospect"
                    Case 256
                        formatted = "ParentGuardian"
                    Case 512
                        formatted = "Pupil"
                    Case 1024
                        formatted = "XperiosTeacher"
                    Case 8192
                        formatted = "XperiosUser"
                    Case 16384
                        formatted = "Repairer"
                    Case 32768
                        formatted = "XperiosCustomer"
                    ' Any value not listed falls here and yields "". This includes a sum of listed
                    ' values such as 3 (1 + 2) and unlisted values such as 2048.
                    Case Else
                        formatted = ""
                End Select
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Label As String
        Get
            Dim dsc As String = ""
            ' Language key ContactCategory is shared with LibraryItem_ContactCategory_Label.
            If Not UserGetLabelDsc("ContactID_ContactCategory", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero hides the field in View mode even though the formatter maps 0 to
                        ' "None", so "None" appears only outside View mode or when user code
                        ' returns Show.
                        If ContactID_ContactCategory = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_ContactCategory_None_Visible As Boolean
        Get
            ' The per-category visibility properties from here on consult only
            ' UserCodeCheckVisibility with the key ContactID_ContactCategory_ plus the category
            ' name. None of them reads ContactID_ContactCategory.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_None")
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

    Public ReadOnly Property ContactID_ContactCategory_User_Visible As Boolean
        Get
            ' User category (value 1 in the formatter); visible under Notspecified regardless of
            ' the contact's actual category.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_User")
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

    Public ReadOnly Property ContactID_ContactCategory_XperiosTeacher_Visible As Boolean
        Get
            ' XperiosTeacher corresponds to 1024 in the formatter; its visibility key is
            ' ContactID_ContactCategory_XperiosTeacher.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosTeacher")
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

    Public ReadOnly Property ContactID_ContactCategory_Prospect_Visible As Boolean
        Get
            ' Prospect (value 128): shown whenever user code does not return Hide or an unexpected
            ' value.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Prospect")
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

    Public ReadOnly Property ContactID_ContactCategory_Centre_Visible As Boolean
        Get
            ' Centre (value 16) follows the same user-code-only rule.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Centre")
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

    Public ReadOnly Property ContactID_ContactCategory_Repairer_Visible As Boolean
        Get
            ' Repairer corresponds to 16384 in the formatter.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Repairer")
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

    Public ReadOnly Property ContactID_ContactCategory_Debtor_Visible As Boolean
        Get
            ' Debtor (value 2). For example, this is True for a Pupil contact unless user code
            ' hides it.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Debtor")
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

    Public ReadOnly Property ContactID_ContactCategory_ParentGuardian_Visible As Boolean
        Get
            ' ParentGuardian (value 256); user-code decision only.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_ParentGuardian")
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

    Public ReadOnly Property ContactID_ContactCategory_Teacher_Visible As Boolean
        Get
            ' Teacher (value 32) is separate from XperiosTeacher (1024), with its own key.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Teacher")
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

    Public ReadOnly Property ContactID_ContactCategory_XperiosCustomer_Visible As Boolean
        Get
            ' XperiosCustomer corresponds to 32768 in the formatter.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosCustomer")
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

    Public ReadOnly Property ContactID_ContactCategory_Creditor_Visible As Boolean
        Get
            ' Creditor (value 4); same rule.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Creditor")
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

    Public ReadOnly Property ContactID_ContactCategory_Pupil_Visible As Boolean
        Get
            ' Pupil (value 512); same rule.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Pupil")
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

    Public ReadOnly Property ContactID_ContactCategory_Booker_Visible As Boolean
        Get
            ' Booker (value 64); same rule.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_Booker")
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

    Public ReadOnly Property ContactID_ContactCategory_School_Visible As Boolean
        Get
            ' School (value 8); same rule.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_School")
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

    Public ReadOnly Property ContactID_ContactCategory_XperiosUser_Visible As Boolean
        Get
            ' XperiosUser corresponds to 8192 in the formatter, the last per-category visibility
            ' property here.
            Select Case UserCodeCheckVisibility("ContactID_ContactCategory_XperiosUser")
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

    <VSEditor("tblContact", "Notes", MaxLength:=10000)>
    Public ReadOnly Property ContactID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' Notes string (MaxLength 10000 on the attribute), passed through from the contact
                ' lookup in full.
                Return ContactID_ContactLK?.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Notes", dsc) Then
                ' Language key Notes, same fallback text.
                dsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Notes made only of spaces are not equal to "" and stay visible in View
                        ' mode; only an exactly empty or Nothing value hides them.
                        If ContactID_Notes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property ContactID_ZendevioContactID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable GUID. ?. gives Nothing both when the lookup is missing and when the
                ' contact holds no value, and View mode hides the field in either case.
                Return ContactID_ContactLK?.ZendevioContactID
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_ZendevioContactID", dsc) Then
                ' Language key ZendevioContactID with its spaced fallback text.
                dsc = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue test: any stored GUID, whatever its value, counts as present
                        ' and is shown.
                        If Not ContactID_ZendevioContactID.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BusinessType")>
    Public ReadOnly Property ContactID_BusinessType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable business type key from the contact lookup, Nothing when absent.
                Return ContactID_ContactLK?.BusinessType
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_BusinessType", dsc) Then
                ' Language key BusinessType, fallback "Business Type".
                dsc = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_BusinessType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BusinessType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode only when the nullable key has no value.
                        If Not ContactID_BusinessType.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Longitude")>
    Public ReadOnly Property ContactID_Longitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' If(…, 0.0F) gives 0 for a missing lookup, so the property never returns Nothing.
                ' Design mode returns 1.0F.
                Return If(ContactID_ContactLK?.Longitude, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("ContactID_Longitude", formatted) Then
                ' String.Format without a provider uses CurrentCulture, not the CurrentUICulture
                ' used for the dates. For example, 1.5 renders as "1,5" under a culture with a
                ' comma decimal separator.
                formatted = String.Format("{0}", ContactID_Longitude)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Longitude", dsc) Then
                ' Language key and fallback are both Longitude.
                dsc = XperiosLanguage.GetLanguageString("Longitude", "Longitude")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Longitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Longitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact comparison with 0. A contact with no lookup reports 0.0F and is
                        ' hidden in View mode, and so is one whose stored longitude is exactly
                        ' zero.
                        If ContactID_Longitude = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Latitude")>
    Public ReadOnly Property ContactID_Latitude As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' Latitude follows the same default-to-zero pattern as Longitude.
                Return If(ContactID_ContactLK?.Latitude, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("ContactID_Latitude", formatted) Then
                ' Culture-dependent decimal separator, as for Longitude.
                formatted = String.Format("{0}", ContactID_Latitude)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Latitude", dsc) Then
                ' Language key and fallback are both Latitude.
                dsc = XperiosLanguage.GetLanguageString("Latitude", "Latitude")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Latitude_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Latitude")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same exact-zero View-mode rule as Longitude, tested separately.
                        If ContactID_Latitude = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property ContactID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing lookup reads as False through If(…, False).
                Return If(ContactID_ContactLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_BlockAllCommunication", dsc) Then
                ' Language key BlockAllCommunication with spaced fallback text.
                dsc = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean: shown under Notspecified whatever its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ContactID_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' Contact tags string with MaxLength 4000 on the attribute, wider than the 512
                ' used for LibraryItem_Tags.
                Return ContactID_ContactLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Tags", dsc) Then
                ' Language key Tags is shared with LibraryItem_Tags_Label.
                dsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or Nothing.
                        If ContactID_Tags = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_Archive", dsc) Then
                ' Label for ContactID_Archive. The language key Archive is shared with
                ' LibraryItem_Archive_Label.
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_Archive_Visible As Boolean
        Get
            ' Decided by user code alone; Notspecified shows it.
            Select Case UserCodeCheckVisibility("ContactID_Archive")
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

    <VSEditor("tblContact", "AnonymisedDate")>
    Public ReadOnly Property ContactID_AnonymisedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nullable date from the contact lookup; Nothing when the lookup is missing or no
                ' date is stored.
                Return ContactID_ContactLK?.AnonymisedDate
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("ContactID_AnonymisedDate", formatted) Then
                ' With no value the formatted text stays ""; otherwise it uses the UI-culture
                ' day-month-year pattern.
                If ContactID_AnonymisedDate.HasValue Then
                    formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactID_AnonymisedDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_AnonymisedDate", dsc) Then
                ' Language key AnonymisedDate, fallback "Anonymised Date".
                dsc = XperiosLanguage.GetLanguageString("AnonymisedDate", "Anonymised Date")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_AnonymisedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AnonymisedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue decides visibility in View mode, as for ActiveToDate.
                        If Not ContactID_AnonymisedDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "UserArchive")>
    Public ReadOnly Property ContactID_UserArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Archive flags on the contact default to False when the lookup is Nothing.
                Return If(ContactID_ContactLK?.UserArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_UserArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_UserArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("UserArchive", "User Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_UserArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_UserArchive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean flag, so no emptiness test applies; shown under Notspecified.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "DebtorArchive")>
    Public ReadOnly Property ContactID_DebtorArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing contact lookup reads as not archived for debtors, through If(…,
                ' False).
                Return If(ContactID_ContactLK?.DebtorArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_DebtorArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("DebtorArchive", "Debtor Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_DebtorArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_DebtorArchive")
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

    <VSEditor("", "SchoolArchive")>
    Public ReadOnly Property ContactID_SchoolArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Same False default for the school archive flag.
                Return If(ContactID_ContactLK?.SchoolArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("SchoolArchive", "School Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArchive")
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

    <VSEditor("", "CentreArchive")>
    Public ReadOnly Property ContactID_CentreArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Centre archive flag, False when the lookup is Nothing.
                Return If(ContactID_ContactLK?.CentreArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_CentreArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CentreArchive", "Centre Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArchive")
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

    <VSEditor("", "TeacherArchive")>
    Public ReadOnly Property ContactID_TeacherArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Teacher archive flag, False when the lookup is Nothing.
                Return If(ContactID_ContactLK?.TeacherArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_TeacherArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TeacherArchive", "Teacher Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArchive")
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

    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property ContactID_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Booker archive flag, False when the lookup is Nothing.
                Return If(ContactID_ContactLK?.BookerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_BookerArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_BookerArchive")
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

    <VSEditor("", "PupilArchive")>
    Public ReadOnly Property ContactID_PupilArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Pupil archive flag, False when the lookup is Nothing.
                Return If(ContactID_ContactLK?.PupilArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_PupilArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("PupilArchive", "Pupil Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_PupilArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_PupilArchive")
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

    <VSEditor("", "RepairerArchive")>
    Public ReadOnly Property ContactID_RepairerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Repairer archive flag, False when the lookup is Nothing.
                Return If(ContactID_ContactLK?.RepairerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_RepairerArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("RepairerArchive", "Repairer Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_RepairerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_RepairerArchive")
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

    <VSEditor("", "CustomerArchive")>
    Public ReadOnly Property ContactID_CustomerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Customer archive flag, the last of the archive Booleans; False when the lookup
                ' is Nothing.
                Return If(ContactID_ContactLK?.CustomerArchive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerArchive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_CustomerArchive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CustomerArchive", "Customer Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerArchive")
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

    <VSEditor("", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property ContactID_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AccountNo Value)"
            Else
                ' Account number string (MaxLength 30 on the attribute), Nothing when the lookup
                ' is missing.
                Return ContactID_ContactLK?.AccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_AccountNo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_AccountNo", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or Nothing.
                        If ContactID_AccountNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "CustomerNo")>
    Public ReadOnly Property ContactID_CustomerNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Integer customer number: 0 for a missing lookup, 1 in design mode.
                Return If(ContactID_ContactLK?.CustomerNo, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_CustomerNo", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A customer number of 0, including the 0 produced by a missing lookup,
                        ' hides the field in View mode.
                        If ContactID_CustomerNo = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSchool", "SchoolArea")>
    Public ReadOnly Property ContactID_SchoolArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nullable area key read from the contact lookup; the attribute names tblSchool as
                ' its table.
                Return ContactID_ContactLK?.SchoolArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolArea", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("SchoolArea", "School Area")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue test, as for the other nullable keys.
                        If Not ContactID_SchoolArea.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSchool", "CentreArea")>
    Public ReadOnly Property ContactID_CentreArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Centre area key, Nothing when absent.
                Return ContactID_ContactLK?.CentreArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_CentreArea", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CentreArea", "Centre Area")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_CentreArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_CentreArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when no centre area is set.
                        If Not ContactID_CentreArea.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblSchool", "TeacherArea")>
    Public ReadOnly Property ContactID_TeacherArea As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Teacher area key, Nothing when absent.
                Return ContactID_ContactLK?.TeacherArea
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_TeacherArea", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TeacherArea", "Teacher Area")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_TeacherArea_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_TeacherArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when no teacher area is set.
                        If Not ContactID_TeacherArea.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public ReadOnly Property ContactID_SchoolName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SchoolName Value)"
            Else
                ' School name string (MaxLength 100 on the attribute) from the contact lookup.
                Return ContactID_ContactLK?.SchoolName
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("ContactID_SchoolName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property ContactID_SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID_SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or Nothing school names hide in View mode, which also covers a
                        ' missing contact lookup.
                        If ContactID_SchoolName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Title", MaxLength:=50)>
    Public ReadOnly Property LibraryItem_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                ' From here the read-only columns come from LibraryItem_LibraryItemLK instead of
                ' the contact lookup. A Nothing lookup gives Nothing strings and the If(…)
                ' defaults below.
                Return LibraryItem_LibraryItemLK?.Title
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Title_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Title", dsc) Then
                ' Language key Title, shared with ContactID_Title_Label; the override key
                ' LibraryItem_Title keeps the two apart.
                dsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when the item has no title or the item lookup is
                        ' Nothing.
                        If LibraryItem_Title = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Description", MaxLength:=10000)>
    Public ReadOnly Property LibraryItem_Description As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Description Value)"
            Else
                ' Description string (MaxLength 10000 on the attribute), passed through in full.
                Return LibraryItem_LibraryItemLK?.Description
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Description_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Description", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same View-mode emptiness rule.
                        If LibraryItem_Description = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Library", MaxLength:=50)>
    Public ReadOnly Property LibraryItem_Library As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Library Value)"
            Else
                ' Library name string from the item lookup.
                Return LibraryItem_LibraryItemLK?.Library
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Library_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Library", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Library", "Library")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Library_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Library")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty.
                        If LibraryItem_Library = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Category", MaxLength:=50)>
    Public ReadOnly Property LibraryItem_Category As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Category Value)"
            Else
                ' Category string of the library item, separate from the integer
                ' LibraryItem_ContactCategory.
                Return LibraryItem_LibraryItemLK?.Category
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Category_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Category", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Category", "Category")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Category_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Category")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty.
                        If LibraryItem_Category = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Section", MaxLength:=50)>
    Public ReadOnly Property LibraryItem_Section As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Section Value)"
            Else
                ' Section string from the item lookup.
                Return LibraryItem_LibraryItemLK?.Section
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Section_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Section", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Section", "Section")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Section_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Section")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty.
                        If LibraryItem_Section = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "URI", MaxLength:=255)>
    Public ReadOnly Property LibraryItem_URI As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(URI Value)"
            Else
                ' URI string (MaxLength 255 on the attribute), returned as stored with no parsing.
                Return LibraryItem_LibraryItemLK?.URI
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_URI_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_URI", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("URI", "URI")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_URI_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_URI")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty or Nothing.
                        If LibraryItem_URI = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "URI2", MaxLength:=255)>
    Public ReadOnly Property LibraryItem_URI2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(URI2 Value)"
            Else
                ' Second URI string from the same lookup.
                Return LibraryItem_LibraryItemLK?.URI2
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_URI2_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_URI2", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("URI2", "URI2")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_URI2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_URI2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' URI and URI2 are tested independently, so in View mode an item with only
                        ' URI2 shows that field and hides URI.
                        If LibraryItem_URI2 = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "MediaType", MaxLength:=255)>
    Public ReadOnly Property LibraryItem_MediaType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MediaType Value)"
            Else
                ' Media type string from the item lookup.
                Return LibraryItem_LibraryItemLK?.MediaType
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_MediaType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_MediaType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_MediaType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_MediaType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty.
                        If LibraryItem_MediaType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Tags", MaxLength:=512)>
    Public ReadOnly Property LibraryItem_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' Item tags string (MaxLength 512 on the attribute).
                Return LibraryItem_LibraryItemLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Tags_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Tags", dsc) Then
                ' Shares language key Tags with ContactID_Tags_Label.
                dsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode when empty.
                        If LibraryItem_Tags = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "ContactCategory")>
    Public ReadOnly Property LibraryItem_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Integer category on the library item, 0 when the lookup is Nothing. Design mode
                ' returns 1 here, while ContactID_ContactCategory returns 0 in design mode.
                Return If(LibraryItem_LibraryItemLK?.ContactCategory, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_ContactCategory_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_ContactCategory", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero hides this field in View mode.
                        If LibraryItem_ContactCategory = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "LibraryItemType")>
    Public ReadOnly Property LibraryItem_LibraryItemType As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Integer item type, 0 when the lookup is Nothing and 1 in design mode.
                Return If(LibraryItem_LibraryItemLK?.LibraryItemType, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_LibraryItemType_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("LibraryItem_LibraryItemType", formatted) Then
                ' Maps 1 to 4 to display names; for example the design-mode value 1 formats as
                ' "Public Resource". A user-code formatted value takes priority.
                Select Case LibraryItem_LibraryItemType
                    Case 1
                        formatted = "Public Resource"
                    Case 2
                        formatted = "Private Resource"
                    Case 3
                        formatted = "URL"
                    Case 4
                        formatted = "Scribe"
                    Case Else
                        ' 0 and any other unlisted value give "".
                        formatted = ""
                End Select
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property LibraryItem_LibraryItemType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_LibraryItemType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("LibraryItemType", "Library Item Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_LibraryItemType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_LibraryItemType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero, the value produced by a missing lookup, hides this field in View
                        ' mode.
                        If LibraryItem_LibraryItemType = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItem_LibraryItemType_PublicResource_Visible As Boolean
        Get
            ' The four item-type visibility properties consult only user code, under key
            ' LibraryItem_LibraryItemType_ plus the type name, and never the item's actual type.
            Select Case UserCodeCheckVisibility("LibraryItem_LibraryItemType_PublicResource")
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

    Public ReadOnly Property LibraryItem_LibraryItemType_PrivateResource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_LibraryItemType_PrivateResource")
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

    Public ReadOnly Property LibraryItem_LibraryItemType_URL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_LibraryItemType_URL")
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

    Public ReadOnly Property LibraryItem_LibraryItemType_Scribe_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_LibraryItemType_Scribe")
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

    <VSEditor("tblLibraryItem", "TrainingContent")>
    Public ReadOnly Property LibraryItem_TrainingContent As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Boolean item flags default to False through If(…, False) when the item lookup is
                ' Nothing.
                Return If(LibraryItem_LibraryItemLK?.TrainingContent, False)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_TrainingContent_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_TrainingContent", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("TrainingContent", "Training Content")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_TrainingContent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_TrainingContent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown under Notspecified whatever its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "Publish")>
    Public ReadOnly Property LibraryItem_Publish As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Publish flag, False when the lookup is Nothing.
                Return If(LibraryItem_LibraryItemLK?.Publish, False)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Publish_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Publish", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Publish", "Publish")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Publish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Publish")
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

    <VSEditor("tblLibraryItem", "ShowAsNew")>
    Public ReadOnly Property LibraryItem_ShowAsNew As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' ShowAsNew flag, False when the lookup is Nothing.
                Return If(LibraryItem_LibraryItemLK?.ShowAsNew, False)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_ShowAsNew_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_ShowAsNew", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ShowAsNew", "Show As New")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_ShowAsNew_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_ShowAsNew")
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

    <VSEditor("tblLibraryItem", "ShowAsUpdated")>
    Public ReadOnly Property LibraryItem_ShowAsUpdated As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' ShowAsUpdated flag, False when the lookup is Nothing.
                Return If(LibraryItem_LibraryItemLK?.ShowAsUpdated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_ShowAsUpdated_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_ShowAsUpdated", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ShowAsUpdated", "Show As Updated")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_ShowAsUpdated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_ShowAsUpdated")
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

    <VSEditor("tblLibraryItem", "Rating")>
    Public ReadOnly Property LibraryItem_Rating As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' Single rating of the library item, separate from the Byte Rating of this log
                ' row; 0.0F when the lookup is Nothing.
                Return If(LibraryItem_LibraryItemLK?.Rating, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Rating_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("LibraryItem_Rating", formatted) Then
                ' Formatted with CurrentCulture through String.Format without a provider, so the
                ' decimal separator follows the current culture.
                formatted = String.Format("{0}", LibraryItem_Rating)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Rating_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Rating", dsc) Then
                ' Language key Rating is shared with Rating_Label for the log's own rating.
                dsc = XperiosLanguage.GetLanguageString("Rating", "Rating")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Rating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_Rating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An exact 0 hides the field in View mode, which covers both a missing
                        ' lookup and an unrated item.
                        If LibraryItem_Rating = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblLibraryItem", "SharedItem")>
    Public ReadOnly Property LibraryItem_SharedItem As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Shared flag, False when the lookup is Nothing.
                Return If(LibraryItem_LibraryItemLK?.SharedItem, False)
            End If
        End Get
    End Property

    Public ReadOnly Property LibraryItem_SharedItem_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_SharedItem", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("SharedItem", "Shared Item")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_SharedItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LibraryItem_SharedItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean, shown under Notspecified.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Archive_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("LibraryItem_Archive", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property LibraryItem_Archive_Visible As Boolean
        Get
            ' Decided by user code alone, matching ContactID_Archive_Visible.
            Select Case UserCodeCheckVisibility("LibraryItem_Archive")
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

    ''' <summary>
    ''' Fetches only when no model is loaded; an instance that already holds a model returns a new
    ''' ServerReplyContext without any server call.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            ' The 0 is the dependants mask, not an ID. The ID comes from the LibraryItemLog
            ' property inside the parameterless overload.
            Return Await GetItemAsync(0)
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the current LibraryItemLog key as the ID, so this reloads whichever row the key
        ' names at the moment of the call.
        Return Await GetItemAsync(LibraryItemLog, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stored before UpdateRequiredAsync runs, so the mask is recorded even when the load is
        ' skipped.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync returns False the load stops before lookups or the proxy are
        ' touched, and ItemModel keeps whatever it held.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext()
        End If
        If ParentCollection Is Nothing Then
            ' Only a standalone instance loads its own lookups; inside a collection, LibraryItemLK
            ' is served by the collection. LoadLookupsAsync as shown returns True on every path,
            ' so LookupsLoaded ends up True here.
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' Hook run after lookups and before the fetch.
        BeforeGetItem()
        ' A new proxy is created for each call, with UseMaster from the base class and False as
        ' its second argument. Its reply carries Success, Model and error details.
        Dim reply As ServerModelReplyContext(Of LibraryItemLogModel) = Await New LibraryItemLogProxy(UseMaster, False).GetLibraryItemLogModelAsync(ID)
        If reply.Success Then
            ' A successful call with no model is turned into a failure carrying a not-found
            ' message that names the requested ID. The method returns early, so ItemModel keeps
            ' its previous value and the hooks below do not run.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("LibraryItemLog with ID {0} not found", ID), "", "")
                Return reply.ToServerReplyContext()
            End If
            ' The new model is in place before linked tables and AfterGetItemAsync run, so both
            ' see the fetched row.
            ItemModel = reply.Model
            ' Completes immediately in this class, since LoadLinkedTablesAsync returns a new
            ' ServerReplyContext without a server call.
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()
            ' Cleared last. Any field setter run by AfterGetItemAsync sets Modified to True, and
            ' clearing it here leaves a freshly loaded row reported as unmodified.
            Modified = False
        End If
        ' On a failed fetch the proxy's reply is converted and returned, with no model assignment
        ' and Modified left as it was.
        Return reply.ToServerReplyContext()
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Completes at once with a new ServerReplyContext and makes no server call.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' Override awaited by GetItemAsync after a model is assigned; it completes at once without
        ' a server call.
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Save pipeline: before-hook, proxy update, after-hook. Each step runs only if the
        ' previous reply succeeded, and the first failing reply is returned as it is.
        Dim reply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If reply.Success Then
            ' The proxy's reply replaces the hook's reply, so the context returned on success
            ' comes from the last step that ran. ItemModel is sent as it stands; Modified is not
            ' checked before saving.
            reply = Await New LibraryItemLogProxy(UseMaster, False).UpdateLibraryItemLogModelAsync(ItemModel)
            If reply.Success Then
                ' The after-hook runs only after the proxy reports success, and its reply becomes
                ' the one returned.
                reply = Await AfterUpdateUserCodeAsync()
                If reply.Success Then
                    ' Cleared only after all three steps succeed; a failure at any step leaves
                    ' Modified as it was.
                    Modified = False
                End If
            End If
        End If
        Return reply
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Loads at most once per instance. Calls after the first skip straight to
        ' LoadLookupsCompletedAsync.
        If Not LookupsLoaded Then
            ' Set before the first Await, so a second call that starts while the lookup request is
            ' pending skips the load instead of issuing another request. A failed load is
            ' therefore not retried by later calls either.
            LookupsLoaded = True
            ' ConfigureAwait(False) means the code after this Await may resume off the caller's
            ' synchronization context, so the list assignment and notifications below may run on a
            ' thread-pool thread.
            Dim reply As ServerLKModelListReplyContext(Of LKLibraryItemModel) = Await New LibraryItemProxy(UseMaster, False).LibraryItemLookupAsync("").ConfigureAwait(False)
            Dim lookupList As New List(Of LKLibraryItemViewModel)
            If reply.Success Then
                ' Each lookup model is wrapped in a new LKLibraryItemViewModel, in the order of
                ' reply.ModelList.
                For Each item As LKLibraryItemModel In reply.ModelList
                    lookupList.Add(New LKLibraryItemViewModel With {.LKLibraryItemModel = item})
                Next
                ' Assigned through the LibraryItemLK setter, which raises LibraryItem. A parent
                ' collection would shadow this list in the getter, but GetItemAsync calls this
                ' method only when there is none.
                LibraryItemLK = lookupList
            Else
                ' On failure an empty list rather than Nothing is stored. When GetAvailableLK
                ' yields Nothing, AvailableLibraryItemLK then filters an empty list instead of
                ' returning Nothing.
                LibraryItemLK = New List(Of LKLibraryItemViewModel)
            End If
            ' Raised on both outcomes, so bindings re-read the available list and
            ' LibraryItem_DisplayName once the load has finished.
            RaisePropertyChanged("AvailableLibraryItemLK")
            RaisePropertyChanged("LibraryItem_DisplayName")
        End If
        ' Runs on every call, including calls that skip the load because LookupsLoaded was already
        ' True.
        Await LoadLookupsCompletedAsync()
        ' Always True whether the lookup request succeeded or not, so callers cannot tell a failed
        ' load from this value; on failure LibraryItemLK holds an empty list.
        Return True
    End Function


    ''' <summary>
    ''' The log entry's relationship to an accounts contact; NotSpecified when the entry is made.
    ''' </summary>
    Public Property Relationship As TortenixCoreEnums.XeroRelationship

End Class
