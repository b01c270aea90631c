' Binds one TeacherFTE record to the user interface: a Guid key, a teacher Guid, a date and a
' Single FTE value. Each field gets a value, a label, a visibility flag and a tooltip, and
' read-only copies of the linked teacher's details sit alongside them. Field getters read the
' loaded model first, then the lookup view model set up in InitLookupViewModel, and return fixed
' samples in design mode; field setters write into the model and flag the model, this item and,
' when attached, the parent collection as modified. GetItem fills TeacherLK through LoadLookups
' for an item without a parent collection and then loads the record through TeacherFTEProxy; Save
' validates, runs the user hooks, updates the server and mirrors the record through UpdateLKData.
' The teacher detail properties all resolve through TeacherID_TeacherLK, which caches the
' TeacherLK entry whose ID matches TeacherID.
Option Strict On
Option Explicit On
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

 
''' <summary>
''' Edit model for one TeacherFTE record. It wraps a TeacherFTEModel, writes edits straight into it,
''' and falls back to the lookup view model when no model is loaded. The TeacherID_* members expose
''' the linked teacher's fields read-only through the TeacherLK lookup list.
''' </summary>
Public Class TeacherFTEViewModel
    Inherits ListModifyItemBaseViewModel

    ' Parent ViewModel
    Private m_ParentCollection As TeacherFTEViewModelCollection
    ''' <summary>
    ''' Several members read this collection: the Modified flagging in the four field setters, the
    ''' TeacherLK guard, the lookup loading in GetItem, and the parent record card and container
    ''' properties. Replacing it changes all of these at once.
    ''' </summary>
    Public Property ParentCollection() As TeacherFTEViewModelCollection
        Get
            Return m_ParentCollection
        End Get
        Set(ByVal value As TeacherFTEViewModelCollection)
            ' The parent is stored with an empty property name, so this property raises its own
            ' change notice. The base list reference is updated only when the value really
            ' changed.
            If ChangePropertyValue(Of TeacherFTEViewModelCollection)(m_ParentCollection, value, "") Then
                RaisePropertyChanged(NameOf(ParentCollection))
                ' Keeps the base class's untyped list reference pointing at the same collection as
                ' m_ParentCollection, so base code and this class agree on the parent.
                MyBase.ParentListCollection = value
            End If
        End Set
    End Property

    ' Model
    Public Shadows Property ItemModel() As TeacherFTEModel
        Get
            ' Typed view of the base model. DirectCast throws if the base holds a model of another
            ' type, while Nothing passes through.
            Return DirectCast(MyBase.ItemModelBase, TeacherFTEModel)
        End Get
        Set(ByVal value As TeacherFTEModel)
            ' ItemModelBase holds the record. GetItem assigns it through this setter and the
            ' design-mode sample assigns ItemModelBase directly. The field getters and setters
            ' read it back through the typed getter above.
            MyBase.ItemModelBase = value
        End Set
    End Property

 
    <VSEditor("tblTeacherFTE", "TeacherFTE")>
    Public Property TeacherFTE() As Guid
        Get
            ' Order matters: design mode first, then the loaded model, then the lookup view model.
            ' With neither available, Nothing yields Guid.Empty.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Once a model is loaded the lookup view model is no longer consulted, so after
            ' GetItem the record's own key is returned even if the lookup model still holds
            ' another value.
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherFTE
            ' The lookup model stores this key under its ID field rather than under a field named
            ' TeacherFTE, so this field name differs from the pattern used by the other three
            ' fields.
            If LKTeacherFTEViewModel IsNot Nothing Then Return LKTeacherFTEViewModel.GetValue(Of Guid)(NameOf(LKTeacherFTEModel.ID))
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' The setter needs ItemModel to be set, since unlike the getter it has no lookup
            ' fallback. The old value is read first so PropertyModified gets the value from before
            ' ChangePropertyValue ran.
            Dim OldValue As Guid = ItemModel.TeacherFTE
            ' The True result is the only path to a change notice, so assigning the Guid already
            ' held raises no PropertyChanged event for TeacherFTE.
            If ChangePropertyValue(Of Guid)(ItemModel.TeacherFTE, value, NameOf(TeacherFTE)) Then
                RaisePropertyChanged(NameOf(TeacherFTE))
            End If
            ' These steps run even when the value did not change. Assigning the same value still
            ' flags the model, this view model and, when attached, the parent collection as
            ' modified.
            ItemModel.MarkAsModified()
            ' Attached implies ParentCollection is set, so a detached item only flags itself.
            If Attached Then
                ParentCollection.Modified = True
            End If
            ' Modified is set on this item whether or not it is attached. In this class only Save
            ' and a successful GetItem clear it again.
            Modified = True

            ' OldValue reaches PropertyModified even when ChangePropertyValue reported no change,
            ' and in that case the old and new values passed on are equal.
            PropertyModified(Of Guid)(NameOf(TeacherFTE), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherFTE_Label As String
        Get
            Dim strSysValue As String = ""
            ' A user-defined label wins; otherwise the text key is looked up with the given
            ' English default.
            If UserGetLabelDsc("TeacherFTE", strSysValue) = False Then
                ' GetTextString receives the field name as its key and "Teacher FTE" as the
                ' fallback, so a key with no entry still yields readable text.
                strSysValue = GetTextString("TeacherFTE", "Teacher FTE")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherFTE_Visible() As Boolean
        Get
            ' Hidden and Visible are taken as given, and Conditional shows this field in every
            ' view mode.
            Select Case UserCodeCheckVisibility("TeacherFTE")
                ' A Hidden answer from user code wins over the field's value and over the view
                ' mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    Return True
            End Select
            ' Only a UserCodeCheckVisibility result outside Hidden, Visible and Conditional
            ' reaches this line, and such a field is hidden.
            Return False ' Not expected here, but just in case!
        End Get
    End Property
    Public ReadOnly Property TeacherFTE_ToolTip As String
        Get
            ' The VB string = operator treats Nothing as equal to "", so a missing and an empty
            ' user tooltip both get the default text.
            Dim strToolTip As String = UserDefinedToolTip("TeacherFTE")
            If strToolTip = "" Then
                strToolTip = "Enter TeacherFTE"
                Return strToolTip
            End If
            Return strToolTip
        End Get
    End Property

 
    ''' <summary>
    ''' TeacherID is the key of the linked teacher. TeacherID_TeacherLK compares it with its cached
    ''' entry on every read, so a new TeacherID makes the next read of any teacher detail scan
    ''' TeacherLK again.
    ''' </summary>
    <VSEditor("tblTeacherFTE", "TeacherID")>
    Public Property TeacherID() As Guid
        Get
            ' Design-mode reads return here, before the model or the lookup is touched, so the
            ' designer needs neither ItemModel nor LKViewModel to be set.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.TeacherID
            ' With no model loaded, the teacher key comes from the lookup model's TeacherID field,
            ' so teacher details can resolve before GetItem has run.
            If LKTeacherFTEViewModel IsNot Nothing Then Return LKTeacherFTEViewModel.GetValue(Of Guid)(NameOf(LKTeacherFTEModel.TeacherID))
            Return Nothing
        End Get
        Set(ByVal value As Guid)
            ' This is the same write sequence as the TeacherFTE setter. It is also the path taken
            ' when a teacher is picked through TeacherID_TeacherLK, so a selection ends up in the
            ' model's TeacherID.
            Dim OldValue As Guid = ItemModel.TeacherID
            If ChangePropertyValue(Of Guid)(ItemModel.TeacherID, value, NameOf(TeacherID)) Then
                ' Only TeacherID itself is notified here. TeacherID_DisplayName and the other
                ' teacher details raise no notice of their own and show the new teacher when
                ' bindings next read them.
                RaisePropertyChanged(NameOf(TeacherID))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of Guid)(NameOf(TeacherID), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim strSysValue As String = ""
            ' The user label is looked up under "TeacherID", the same name used by the visibility
            ' and tooltip checks for this field.
            If UserGetLabelDsc("TeacherID", strSysValue) = False Then
                strSysValue = GetTextString("TeacherID", "Teacher ID")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' A Guid field has no empty test under Conditional, so TeacherID stays visible
                    ' in Edit mode even while it holds Guid.Empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            ' The tooltip is looked up under the same name as the label and the visibility, so one
            ' user entry per field name covers all three.
            Dim strToolTip As String = UserDefinedToolTip("TeacherID")
            If strToolTip = "" Then
                ' The default tooltip uses the raw field name, "Enter TeacherID", without the
                ' space used in the label's fallback "Teacher ID".
                strToolTip = "Enter TeacherID"
                Return strToolTip
            End If
            Return strToolTip
        End Get
    End Property

    Public ReadOnly Property FTEDate_Formatted() As String
        Get
            Dim tmpValue As String = ""
            ' A user formatter is asked first under the key "FTEDate". When it returns True, the
            ' text it placed in tmpValue is returned as it stands, without the date pattern below.
            If UserGetFormattedValue("FTEDate", tmpValue) = False Then
                ' Day, abbreviated month name from the UI culture and two-digit year. FTEDate is
                ' not nullable, so an unset date still formats as the minimum DateTime rather than
                ' as an empty string.
                tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FTEDate)
            End If
            Return tmpValue
        End Get
    End Property
    <VSEditor("tblTeacherFTE", "FTEDate")>
    Public Property FTEDate() As DateTime
        Get
            ' In design mode the date comes from text through CDate, which parses it with the
            ' current culture. Under an English UI culture FTEDate_Formatted then shows 01-Jan-00.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.FTEDate
            ' With no model loaded, the date comes from the lookup model's FTEDate field. An empty
            ' lookup model gives whatever that field holds by default.
            If LKTeacherFTEViewModel IsNot Nothing Then Return LKTeacherFTEViewModel.GetValue(Of DateTime)(NameOf(LKTeacherFTEModel.FTEDate))
            ' For a DateTime, Nothing is DateTime.MinValue.
            Return Nothing
        End Get
        Set(ByVal value As DateTime)
            ' The old date is read before the write, so PropertyModified and the change notices
            ' below refer to the value from before this call.
            Dim OldValue As DateTime = ItemModel.FTEDate
            If ChangePropertyValue(Of DateTime)(ItemModel.FTEDate, value, NameOf(FTEDate)) Then
                RaisePropertyChanged(NameOf(FTEDate))
                ' The formatted text depends on FTEDate, so it is refreshed together with it.
                RaisePropertyChanged(NameOf(FTEDate_Formatted))
            End If
            ' The model is marked modified even for a date equal to the one it already held, as in
            ' the other field setters.
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of DateTime)(NameOf(FTEDate), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property FTEDate_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("FTEDate", strSysValue) = False Then
                ' The fallback text "FTEDate" has no space, unlike "Teacher FTE" and "Teacher ID",
                ' so the default label shows the field name unchanged.
                strSysValue = GetTextString("FTEDate", "FTEDate")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property FTEDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTEDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing here means DateTime.MinValue, so in Edit mode the field stays
                        ' hidden until a date is set.
                        If FTEDate = Nothing Then Return False
                    End If
                    ' In every mode other than Edit, Conditional shows the date even when it is
                    ' unset.
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property
    Public ReadOnly Property FTEDate_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("FTEDate")
            If strToolTip = "" Then
                strToolTip = "Enter FTEDate"
                Return strToolTip
            End If
            Return strToolTip
        End Get
    End Property

 
    <VSEditor("tblTeacherFTE", "FTE")>
    Public Property FTE() As Single
        Get
            ' The designer shows an FTE of 1. Because only 0 hides the field under Conditional,
            ' the sample keeps FTE_Visible True in Edit mode.
            If Bootstrapper.isDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.FTE
            ' The lookup value is read as a Single by name, matching the property type, so the
            ' fallback and the model return the same type.
            If LKTeacherFTEViewModel IsNot Nothing Then Return LKTeacherFTEViewModel.GetValue(Of Single)(NameOf(LKTeacherFTEModel.FTE))
            ' For a Single, Nothing is 0.
            Return Nothing
        End Get
        Set(ByVal value As Single)
            ' The Single read here is the value from before the write, and it is passed on to
            ' PropertyModified at the end.
            Dim OldValue As Single = ItemModel.FTE
            If ChangePropertyValue(Of Single)(ItemModel.FTE, value, NameOf(FTE)) Then
                RaisePropertyChanged(NameOf(FTE))
            End If
            ItemModel.MarkAsModified()
            If Attached Then
                ParentCollection.Modified = True
            End If
            Modified = True

            PropertyModified(Of Single)(NameOf(FTE), OldValue, True)
        End Set
    End Property
    Public ReadOnly Property FTE_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("FTE", strSysValue) = False Then
                ' The fallback label is the bare field name "FTE", so any spaced or longer wording
                ' must come from the text store or from user labels.
                strSysValue = GetTextString("FTE", "FTE")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property FTE_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FTE")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    ' Worked case: in Edit mode, FTE 0.5 falls through to Return True and FTE 0
                    ' returns False. In any other view mode both values are shown.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a zero FTE hides the field. Here a zero value cannot be
                        ' told apart from an unset one.
                        If FTE = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property
    Public ReadOnly Property FTE_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("FTE")
            If strToolTip = "" Then
                strToolTip = "Enter FTE"
                Return strToolTip
            End If
            Return strToolTip
        End Get
    End Property


    ''' <summary>
    ''' Worked case: a user width of 1024 passes the test and the second call returns 1024 again.
    ''' User code is asked twice on each read that passes the test.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            ' A user width of zero or less falls back to 800.
            If UserGetFormWidth() > 0 Then
                Return UserGetFormWidth()
            End If
            Return 800
        End Get
    End Property
    ''' <summary>
    ''' Worked case: a user height of 600 is returned as is, while 0 gives 320. The user code is
    ''' asked twice when the first answer is positive.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            ' A user height of zero or less falls back to 320.
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            End If
            Return 320
        End Get
    End Property


#Region " Class Constructor & Destructor Logic "


    Private Property vmLK As ObservableCollection(Of ILKTeacherFTEViewModel)

    ''' <summary>
    ''' Set by InitLookupViewModel. DirectCast throws if LKViewModel holds another type.
    ''' </summary>
    Public ReadOnly Property LKTeacherFTEViewModel As LKTeacherFTEViewModel
        Get
            ' DirectCast of Nothing gives Nothing, so this returns Nothing while LKViewModel is
            ' empty, and the field getters test for that before using it.
            Return DirectCast(LKViewModel, LKTeacherFTEViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            ' An item without a collection has no record card or container, so both properties
            ' return Nothing.
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            ' The record card comes from the collection on each read, so it follows any later
            ' change of ParentCollection.
            Return ParentCollection.ParentRecordCardViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            End If
            ' The container is resolved through the collection in the same way as the record card,
            ' with no value stored on this item.
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

    ''' <summary>
    ''' With Attach True this item is added to the parent's vmList. With Attach False it keeps the
    ''' parent reference but is not in the list, and its setters do not flag the parent.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As TeacherFTEViewModelCollection, ByVal Attach As Boolean)
        ' The parent is assigned before Attached and before the list add, which depends on it.
        Me.ParentCollection = ParentCollection
        ' Attached decides whether the four field setters flag ParentCollection.Modified, and
        ' whether the TeacherID_TeacherLK setter flags the parent or this item.
        Me.Attached = Attach
        If Attach Then
            ' The item adds itself here, so it is already in vmList before ViewModelInitialisation
            ' runs and before any model is assigned.
            Me.ParentCollection.vmList.Add(Me)
        End If
        ' Initialisation runs last, after the parent link and the list membership are in place.
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        ' Every new item opens on its first tab, index 0.
        SelectedTabIndex = 0
        ' ItemTypeDsc gets the fixed plural text "TeacherFTEs" for every item, whatever record it
        ' later holds.
        ItemTypeDsc = "TeacherFTEs"
        ' Designer instances stop here, so no menu toolbar is built for them.
        If Bootstrapper.isDesignMode Then Return
        DefineMenuToolBar()
    End Sub
#End Region


    ''' <summary>
    ''' There are no linked tables for this record, but GetItem still calls this after each load.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()

    End Sub

    ''' <summary>
    ''' Gives the lookup view model an empty LKTeacherFTEModel, so the getters have something to
    ''' fall back on before a record is loaded.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim tmpLKModel As Tortenix.Models.LKTeacherFTEModel
        ' A new, empty LKTeacherFTEModel. No values are set on it here, so the getters' lookup
        ' fallback returns whatever its fields hold by default.
        tmpLKModel = New Tortenix.Models.LKTeacherFTEModel
        Me.LKViewModel = New LKTeacherFTEViewModel
        ' The view model is stored in LKViewModel first and then cast back to set its model,
        ' because LKViewModel is typed as the base class. From here on LKTeacherFTEViewModel is
        ' not Nothing, so the field getters use it when no ItemModel is loaded.
        DirectCast(Me.LKViewModel, LKTeacherFTEViewModel).LKTeacherFTEModel = tmpLKModel

    End Sub

#Region " Linked Model: Teacher "

    ''' <summary>
    ''' Standalone list of teacher lookups, filled by LoadLookups. Reading it while a parent
    ''' collection is set throws. Every TeacherID_* display property reads it through
    ''' TeacherID_TeacherLK, so outside design mode those properties only work on an item with no
    ''' parent collection.
    ''' </summary>
    Public Property TeacherLK() As List(Of LKTeacherViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                ' The check runs on every read, so an item that gains a parent collection after
                ' its lookups were loaded can no longer read the list it already holds.
                Throw New Exception("You cannot refer to TeacherLK When using this model with a parent collection")
            End If
            Return m_TeacherLK
        End Get
        Set(ByVal value As List(Of LKTeacherViewModel))
            ' The list is stored with an empty property name, and the one notice that follows uses
            ' the name "Teacher". It is raised only when ChangePropertyValue reports a change.
            If ChangePropertyValue(Of List(Of LKTeacherViewModel))(m_TeacherLK, value, "") Then
                RaisePropertyChanged("Teacher")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A new list does not clear m_TeacherID_TeacherLK. The cached entry stays in use while its ID
    ''' still matches TeacherID, even if it came from the list that was replaced.
    ''' </summary>
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            Dim lst As IEnumerable(Of LKTeacherViewModel)
            ' A list from GetAvailableLK takes priority; otherwise archived teachers are left out.
            ' The result is Nothing while lookups are not loaded, and a new list is built on each
            ' read.
            lst = GetAvailableLK(Of LKTeacherViewModel)()
            If lst IsNot Nothing Then
                ' ToList copies the sequence from GetAvailableLK into a new list on each read, so
                ' adding to or removing from the returned list does not change the source.
                Return lst.ToList
            End If
            ' With a parent collection set, this read goes through the TeacherLK getter and
            ' throws, so such items get a list here only when GetAvailableLK supplies one.
            If TeacherLK Is Nothing Then Return Nothing
            ' Worked case: with three teachers loaded and one archived, two are returned. The
            ' currently chosen teacher is also left out once it is archived.
            Return TeacherLK.Where(Function(x) x.Archive = False).ToList
        End Get
    End Property

    Public Property TeacherID_TeacherLK() As LKTeacherViewModel
        Get
            ' Without loaded lookups the result is Nothing, and the cache field is left as it is.
            If TeacherLK Is Nothing Then
                Return Nothing
            End If
            ' The cached lookup is reused while its ID still matches TeacherID. Otherwise the list
            ' is searched in order and the first match is kept.
            If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                m_TeacherID_TeacherLK = Nothing
                'Find the required Look up value
                For Each rec In TeacherLK
                    ' Worked case: with TeacherID equal to the second entry's ID, the loop stops
                    ' at that entry and caches it. If no entry matches, the cache stays Nothing
                    ' and the next read scans the list again.
                    If rec.ID = TeacherID Then
                        m_TeacherID_TeacherLK = rec
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherID_TeacherLK

        End Get
        Set(ByVal value As LKTeacherViewModel)
            ' The cache is replaced before the Nothing test. The getter keeps returning the
            ' assigned entry until TeacherID no longer matches its ID.
            m_TeacherID_TeacherLK = value
            ' Assigning Nothing clears the cache only, and TeacherID keeps its value.
            If m_TeacherID_TeacherLK Is Nothing Then Return
            ' TeacherID is written only when it differs, so reselecting the current teacher does
            ' not mark the record modified.
            If TeacherID <> m_TeacherID_TeacherLK.ID Then
                ' This goes through the TeacherID setter, which writes the model and sets the
                ' modified flags itself. The lines below then set the parent's flag when attached,
                ' or this item's flag when not, a second time.
                TeacherID = m_TeacherID_TeacherLK.ID
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If

            End If
        End Set
    End Property
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Public ReadOnly Property TeacherID_DisplayName() As String
        Get
            ' The designer shows a fixed placeholder, and no lookup is made.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            ' An unresolved teacher, including one missing from TeacherLK, gives Nothing.
            If tmpLK Is Nothing Then Return Nothing
            ' The name text comes from the lookup view model as it stands; no formatting is
            ' applied here.
            Return tmpLK.DisplayName
        End Get
    End Property


    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName() As String
        Get
            ' Each string detail returns a bracketed placeholder in design mode. The placeholder
            ' is not empty, so the field's Conditional check keeps it shown in the designer in
            ' Edit mode.
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.LastName
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim strSysValue As String = ""
            ' User label overrides use the prefixed name "TeacherID_LastName", but the text lookup
            ' uses the plain key "LastName". This label therefore shares its default text with any
            ' other label looked up under that key.
            If UserGetLabelDsc("TeacherID_LastName", strSysValue) = False Then
                strSysValue = GetTextString("LastName", "Last Name")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_LastName_Visible() As Boolean
        Get
            ' User code is asked about visibility under the prefixed name, so "TeacherID_LastName"
            ' can be hidden separately from a plain LastName field.
            Select Case UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Nothing from an unresolved teacher compares equal to "" in VB, so in
                        ' Edit mode the field is also hidden when the teacher cannot be found.
                        If TeacherID_LastName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            ' For a Nullable(Of Date) result, Nothing is a Nullable with no value. The formatter
            ' turns it into an empty string and the Conditional check treats it as empty.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.DateStarted
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Formatted() As String
        Get
            Dim tmpValue As String = ""
            ' User formatting for teacher detail dates is keyed by the prefixed name, here
            ' "TeacherID_DateStarted", not by the plain field name.
            If UserGetFormattedValue("TeacherID_DateStarted", tmpValue) = False Then
                ' A date with no value gives an empty string. Otherwise the format matches
                ' FTEDate_Formatted.
                If TeacherID_DateStarted.HasValue Then
                    ' When HasValue is True the Nullable boxes as its Date, so the dd-MMM-yy
                    ' pattern applies exactly as it does for FTEDate.
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DateStarted", strSysValue) = False Then
                ' The label fallback "Date Started" is used only when no user label exists for
                ' "TeacherID_DateStarted".
                strSysValue = GetTextString("DateStarted", "Date Started")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode the field is hidden when the date has no value, which
                        ' includes an unresolved teacher.
                        If Not TeacherID_DateStarted.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.DateFinished
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Formatted() As String
        Get
            Dim tmpValue As String = ""
            If UserGetFormattedValue("TeacherID_DateFinished", tmpValue) = False Then
                ' Same rule as DateStarted: a finish date with no value formats as an empty string
                ' rather than as a default date.
                If TeacherID_DateFinished.HasValue Then
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DateFinished", strSysValue) = False Then
                strSysValue = GetTextString("DateFinished", "Date Finished")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a teacher with no finish date hides this field, and so does
                        ' an unresolved teacher.
                        If Not TeacherID_DateFinished.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PayReference Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.PayReference
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_PayReference", strSysValue) = False Then
                ' Overrides use "TeacherID_PayReference", and the text key is "PayReference" with
                ' "Pay Reference" as the fallback.
                strSysValue = GetTextString("PayReference", "Pay Reference")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' This follows the same empty-string rule as TeacherID_LastName_Visible,
                        ' so a missing pay reference and an unresolved teacher are both hidden in
                        ' Edit mode.
                        If TeacherID_PayReference = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property TeacherID_ContractBasis() As Integer
        Get
            If Bootstrapper.isDesignMode Then Return CInt(0)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            ' For an Integer, Nothing is 0. This is the same value the formatter shows as blank
            ' and that hides the field in Edit mode.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.ContractBasis
        End Get
    End Property
    Public ReadOnly Property TeacherID_ContractBasis_Formatted As String
        Get
            Dim tmpValue As String = ""
            ' A user formatter under "TeacherID_ContractBasis" replaces the mapping below
            ' entirely, including the blank for unmatched values.
            If UserGetFormattedValue("TeacherID_ContractBasis", tmpValue) = False Then
                ' Values outside the three contract types, including 0 from an unresolved teacher,
                ' format as an empty string.
                Select Case TeacherID_ContractBasis
                    ' Worked case: a ContractBasis equal to ContractTypeEnum.SubContract is shown
                    ' as "Sub Contract", with a space the member name lacks.
                    Case TortenixCoreEnums.ContractTypeEnum.Claims
                        tmpValue = "Claims"
                    Case TortenixCoreEnums.ContractTypeEnum.Contract
                        tmpValue = "Contract"
                    Case TortenixCoreEnums.ContractTypeEnum.SubContract
                        tmpValue = "Sub Contract"
                    Case Else ' No Entry
                        tmpValue = ""
                End Select

            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_ContractBasis_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_ContractBasis", strSysValue) = False Then
                strSysValue = GetTextString("ContractBasis", "Contract Basis")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_ContractBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a ContractBasis of 0 hides the field, whatever the
                        ' formatted text would be.
                        If TeacherID_ContractBasis = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher() As Boolean
        Get
            ' The design value False is the same as an unresolved teacher's, so the designer shows
            ' this flag cleared.
            If Bootstrapper.isDesignMode Then Return CType(False, Boolean)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            ' For a Boolean, Nothing is False, so an unresolved teacher reads as not qualified.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.QualifiedTeacher
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_QualifiedTeacher", strSysValue) = False Then
                ' Overrides use "TeacherID_QualifiedTeacher", with "Qualified Teacher" as the
                ' fallback under the plain key.
                strSysValue = GetTextString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' A Boolean field has no empty state, so Conditional shows it in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DfEENo Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.DfEENo
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DfEENo", strSysValue) = False Then
                ' The fallback text "Df EENo" is handed to GetTextString as it stands, spacing
                ' included.
                strSysValue = GetTextString("DfEENo", "Df EENo")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty or missing value hides this field, as with the
                        ' other string details.
                        If TeacherID_DfEENo = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TravelBase Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.TravelBase
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_TravelBase", strSysValue) = False Then
                ' The text key is "TravelBase" and the fallback is "Travel Base"; user overrides
                ' use the prefixed name.
                strSysValue = GetTextString("TravelBase", "Travel Base")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_TravelBase = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_StdPayCode() As String
        Get
            ' StdPayCode and the three code fields after it share this shape: a placeholder in
            ' design mode, the lookup's text otherwise, and Nothing when the teacher is
            ' unresolved.
            If Bootstrapper.isDesignMode Then Return "(StdPayCode Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.StdPayCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_StdPayCode_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_StdPayCode", strSysValue) = False Then
                strSysValue = GetTextString("StdPayCode", "Std Pay Code")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_StdPayCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_StdPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty or missing code hides the field. In other modes it
                        ' is shown even when empty.
                        If TeacherID_StdPayCode = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_BackPayCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(BackPayCode Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.BackPayCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_BackPayCode_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_BackPayCode", strSysValue) = False Then
                strSysValue = GetTextString("BackPayCode", "Back Pay Code")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_BackPayCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BackPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_BackPayCode = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_SickPayCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SickPayCode Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.SickPayCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_SickPayCode_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_SickPayCode", strSysValue) = False Then
                strSysValue = GetTextString("SickPayCode", "Sick Pay Code")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_SickPayCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_SickPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_SickPayCode = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_ExpensesCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ExpensesCode Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.ExpensesCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_ExpensesCode_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_ExpensesCode", strSysValue) = False Then
                strSysValue = GetTextString("ExpensesCode", "Expenses Code")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_ExpensesCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ExpensesCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_ExpensesCode = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area() As System.Nullable(Of Guid)
        Get
            ' The parsed Guid converts to a Nullable that has a value, so in the designer Area
            ' counts as set for the Conditional check.
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' An unresolved teacher gives a Nullable with no value.
            Return tmpLK.Area
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_Area", strSysValue) = False Then
                strSysValue = GetTextString("Area", "Area")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an Area with no value hides the field, and an unresolved
                        ' teacher counts as no value.
                        If Not TeacherID_Area.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' Faculty is passed through as a Nullable, so a teacher with no faculty and an
            ' unresolved teacher look the same to callers.
            Return tmpLK.Faculty
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_Faculty", strSysValue) = False Then
                strSysValue = GetTextString("Faculty", "Faculty")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_Faculty.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property TeacherID_TeacherContract() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' TeacherContract follows the same pass-through as Faculty, with no value when the
            ' teacher cannot be found.
            Return tmpLK.TeacherContract
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherContract_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_TeacherContract", strSysValue) = False Then
                strSysValue = GetTextString("TeacherContract", "Teacher Contract")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_TeacherContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_TeacherContract.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' LineManager is a Nullable Guid copied from the lookup. Only its presence is tested
            ' by the visibility check below.
            Return tmpLK.LineManager
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_LineManager", strSysValue) = False Then
                strSysValue = GetTextString("LineManager", "Line Manager")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_LineManager.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return CType(False, Boolean)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            ' An unresolved teacher reads as False here.
            If tmpLK Is Nothing Then Return Nothing
            ' The flag is copied from the lookup entry; with no entry it reads False, the same as
            ' a teacher without the flag.
            Return tmpLK.VisionModerator
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_VisionModerator", strSysValue) = False Then
                strSysValue = GetTextString("VisionModerator", "Vision Moderator")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionModerator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return CType(False, Boolean)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' Like VisionModerator, this gives False both for a teacher without the flag and for
            ' an unresolved teacher.
            Return tmpLK.VisionAdministrator
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_VisionAdministrator", strSysValue) = False Then
                strSysValue = GetTextString("VisionAdministrator", "Vision Administrator")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionAdministrator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' The DBSCheck date is a Nullable copied from the lookup. The formatter and the
            ' visibility check both test HasValue before using it.
            Return tmpLK.DBSCheck
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Formatted() As String
        Get
            Dim tmpValue As String = ""
            If UserGetFormattedValue("TeacherID_DBSCheck", tmpValue) = False Then
                If TeacherID_DBSCheck.HasValue Then
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheck", strSysValue) = False Then
                strSysValue = GetTextString("DBSCheck", "DBSCheck")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheck_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Worked case: in Edit mode a teacher with a DBSCheck date shows the field
                        ' and one without hides it; in View mode both are shown.
                        If Not TeacherID_DBSCheck.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.DBSCheckSubmit
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted() As String
        Get
            Dim tmpValue As String = ""
            If UserGetFormattedValue("TeacherID_DBSCheckSubmit", tmpValue) = False Then
                ' Each formatted date reads its property twice, once for HasValue and once for the
                ' value. When the first read found the teacher, the second is served by the
                ' TeacherID_TeacherLK cache.
                If TeacherID_DBSCheckSubmit.HasValue Then
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckSubmit", strSysValue) = False Then
                strSysValue = GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_DBSCheckSubmit.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DBSCheckRef Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.DBSCheckRef
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckRef", strSysValue) = False Then
                ' The fallback label "DBSCheck Ref" is used as given when no user label exists.
                strSysValue = GetTextString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_DBSCheckRef = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' This date uses the same Nullable pass-through as the other teacher dates, so the
            ' formatter shows an empty string when it has no value.
            Return tmpLK.DBSFormSentToContactDate
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted() As String
        Get
            Dim tmpValue As String = ""
            If UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", tmpValue) = False Then
                If TeacherID_DBSFormSentToContactDate.HasValue Then
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", strSysValue) = False Then
                ' The fallback label keeps the joined "DBSForm" text as given. A user label under
                ' the prefixed name replaces it.
                strSysValue = GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_DBSFormSentToContactDate.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.DBSFormReturnedFromContactDate
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted() As String
        Get
            Dim tmpValue As String = ""
            If UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", tmpValue) = False Then
                If TeacherID_DBSFormReturnedFromContactDate.HasValue Then
                    ' The dd-MMM-yy pattern uses the UI culture, so month abbreviations follow the
                    ' user's display language.
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", strSysValue) = False Then
                strSysValue = GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_DBSFormReturnedFromContactDate.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DBSCheckNotes Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.DBSCheckNotes
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckNotes", strSysValue) = False Then
                strSysValue = GetTextString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode empty notes hide the field, and so does an unresolved
                        ' teacher.
                        If TeacherID_DBSCheckNotes = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property TeacherID_BOPAExpires() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' BOPAExpires follows the same Nullable date rules as the DBS dates above.
            Return tmpLK.BOPAExpires
        End Get
    End Property
    Public ReadOnly Property TeacherID_BOPAExpires_Formatted() As String
        Get
            Dim tmpValue As String = ""
            If UserGetFormattedValue("TeacherID_BOPAExpires", tmpValue) = False Then
                If TeacherID_BOPAExpires.HasValue Then
                    tmpValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_BOPAExpires)
                End If
            End If
            Return tmpValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_BOPAExpires_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_BOPAExpires", strSysValue) = False Then
                strSysValue = GetTextString("BOPAExpires", "BOPAExpires")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_BOPAExpires_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BOPAExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_BOPAExpires.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property TeacherID_BOPALocalAuthority() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.BOPALocalAuthority
        End Get
    End Property
    Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_BOPALocalAuthority", strSysValue) = False Then
                ' The fallback label "BOPALocal Authority" is used as given.
                strSysValue = GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BOPALocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_BOPALocalAuthority.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(NINumber Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.NINumber
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_NINumber", strSysValue) = False Then
                ' The fallback label is the plain key "NINumber", without a space.
                strSysValue = GetTextString("NINumber", "NINumber")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_NINumber_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_NINumber = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.JobRole
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_JobRole", strSysValue) = False Then
                strSysValue = GetTextString("JobRole", "Job Role")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_JobRole_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TeacherID_JobRole.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' Title, FirstName, Email, WorkEmail, Mobile1, the address fields and
            ' ZendevioContactID carry tblContact in their VSEditor attribute, and LastName and
            ' BlockAllCommunication do too. Even so, every detail reads from the same
            ' LKTeacherViewModel entry as those carrying tblTeacher.
            Return tmpLK.Title
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_Title", strSysValue) = False Then
                strSysValue = GetTextString("Title", "Title")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Title_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_Title = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            ' The first name comes from the same cached lookup entry as the last name, so both
            ' change together when TeacherID changes.
            Return tmpLK.FirstName
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_FirstName", strSysValue) = False Then
                strSysValue = GetTextString("FirstName", "First Name")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_FirstName = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.Email
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_Email", strSysValue) = False Then
                strSysValue = GetTextString("Email", "Email")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Email_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a missing or empty email hides the field. WorkEmail is
                        ' tested separately below.
                        If TeacherID_Email = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(WorkEmail Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.WorkEmail
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_WorkEmail", strSysValue) = False Then
                strSysValue = GetTextString("WorkEmail", "Work Email")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_WorkEmail_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_WorkEmail = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Mobile1 Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.Mobile1
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_Mobile1", strSysValue) = False Then
                strSysValue = GetTextString("Mobile1", "Mobile 1")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Mobile1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty mobile number hides the field, like the other
                        ' contact strings.
                        If TeacherID_Mobile1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.AddressLine1
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine1", strSysValue) = False Then
                strSysValue = GetTextString("AddressLine1", "Address Line 1")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Each address line is tested on its own, so a blank second line can be
                        ' hidden while the first line shows.
                        If TeacherID_AddressLine1 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.AddressLine2
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_AddressLine2", strSysValue) = False Then
                strSysValue = GetTextString("AddressLine2", "Address Line 2")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_AddressLine2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_AddressLine2 = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.Town
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_Town", strSysValue) = False Then
                strSysValue = GetTextString("Town", "Town")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Town_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_Town = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.County
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_County", strSysValue) = False Then
                strSysValue = GetTextString("County", "County")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_County_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TeacherID_County = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode() As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.PostCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_PostCode", strSysValue) = False Then
                strSysValue = GetTextString("PostCode", "Post Code")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_PostCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode an empty post code hides the field, independent of the
                        ' other address fields.
                        If TeacherID_PostCode = "" Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.ZendevioContactID
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_ZendevioContactID", strSysValue) = False Then
                strSysValue = GetTextString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_ZendevioContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode this contact key is hidden when it has no value, as with
                        ' the other Nullable Guid details.
                        If Not TeacherID_ZendevioContactID.HasValue Then Return False
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return CType(False, Boolean)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            ' For a Boolean, Nothing is False, so an unresolved teacher reads as communication not
            ' blocked.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.BlockAllCommunication
        End Get
    End Property
    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_BlockAllCommunication", strSysValue) = False Then
                strSysValue = GetTextString("BlockAllCommunication", "Block All Communication")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    ' This is a Boolean field, so under Conditional it shows in every view mode
                    ' whatever its value.
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return CType(False, Boolean)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.VisionLicenceAllocated
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_VisionLicenceAllocated", strSysValue) = False Then
                strSysValue = GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    ' The licence flags have no empty state, so Conditional always shows them.
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return CType(False, Boolean)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.AppraiseLicenceAllocated
        End Get
    End Property
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_AppraiseLicenceAllocated", strSysValue) = False Then
                strSysValue = GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_AppraiseLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property TeacherID_Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return CType(False, Boolean)
            Dim tmpLK As LKTeacherViewModel
            tmpLK = TeacherID_TeacherLK
            ' An unresolved teacher reads as not archived.
            If tmpLK Is Nothing Then Return Nothing
            Return tmpLK.Archive
        End Get
    End Property
    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim strSysValue As String = ""
            If UserGetLabelDsc("TeacherID_Archive", strSysValue) = False Then
                strSysValue = GetTextString("Archive", "Archive")
            End If
            Return strSysValue
        End Get
    End Property
    Public ReadOnly Property TeacherID_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                    End If
                    ' Archive is always shown under Conditional, whereas AvailableTeacherLK uses
                    ' the same flag to leave archived teachers out of the choice list.
                    Return True
            End Select
            Return False ' Not expected here, but just in case!
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Builds a sample for the designer without calling the server. It makes a new collection with
    ''' this item attached, and sets an empty model through the base property.
    ''' </summary>
    Public Shared ReadOnly Property TeacherFTEViewModel_DesignMode() As TeacherFTEViewModel
        Get
            ' Instantiate the Parent
            Dim tmpCollection As New TeacherFTEViewModelCollection
            ' Attach True adds the sample to the new collection's vmList.
            Dim vmTeacherFTE As New TeacherFTEViewModel(tmpCollection, True)

            ' Instantiate the model
            Dim TeacherFTE As New TeacherFTEModel

            ' Link the Model to the Parent
            vmTeacherFTE.ItemModelBase = TeacherFTE

            ' Each read builds a new collection, item and empty model, so nothing is shared
            ' between two reads. The item's getters return the fixed samples only while
            ' Bootstrapper.isDesignMode is True; otherwise they read the empty model.
            Return vmTeacherFTE

        End Get
    End Property


#Region " Access to Data on server "
    ''' <summary>
    ''' Overload that takes an explicit key. The ID stays changed even when the load fails or the
    ''' record is not found.
    ''' </summary>
    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The ID is stored on the view model first because the overload below loads by Me.ID.
        Me.ID = ID
        ' The reply from the other overload is returned unchanged, including its not-found
        ' failure.
        Return Await Me.GetItem(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' IncludeDependantsMask is kept on the view model for UpdateRequired and the hooks; the proxy
    ''' call below does not pass it on.
    ''' </summary>
    Public Overrides Async Function GetItem(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim objTeacherFTEProxy As TeacherFTEProxy
        Dim svrGetReply As Tortenix.Xperios.Core.ServerModelReplyContext(Of TeacherFTEModel)

        ' The mask is stored before UpdateRequired is consulted.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, the server is not called and the current model stays as it
        ' is.
        If UpdateRequired() = False Then
            Return New Tortenix.Xperios.Core.ServerReplyContext
        End If
        ' Lookups are loaded only for a standalone item, because TeacherLK cannot be read while a
        ' parent collection is set.
        If Me.ParentCollection Is Nothing Then
            ' LoadLookups returns True on every path, so this assignment leaves LookupsLoaded True
            ' even when the teacher lookup failed.
            Me.LookupsLoaded = Await LoadLookups()
        End If

        ' BeforeGetItem runs after the lookups are loaded and before the server call, and
        ' AfterGetItem runs only on a successful load, so the two hooks are not always paired.
        BeforeGetItem()

        ' A new proxy is created for each load, so nothing is carried over from earlier calls
        ' through the proxy.
        objTeacherFTEProxy = New TeacherFTEProxy
        ' The request uses Me.ID, which the other overload sets or the caller set beforehand.
        svrGetReply = Await objTeacherFTEProxy.GetTeacherFTEAsync(Me.ID, False)

        ' On a failed reply the model is left untouched and the reply is passed on.
        If svrGetReply.Success Then
            ' A successful reply without a model is turned into a failure with a not-found
            ' message, and the current model is left in place.
            If svrGetReply.Model Is Nothing Then
                ' Item not located
                svrGetReply.ResultInformation = ""
                ' Success is switched off on the reply itself, so the caller sees a failure even
                ' though the server call worked.
                svrGetReply.Success = False
                ' Worked message: "TeacherFTE with ID", the Guid in its default text form, then
                ' "not found".
                svrGetReply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("TeacherFTE with ID {0} not found", Me.ID), "", "")
                Return svrGetReply.ToServerReplyContext
            Else
                ' Replacing the model here makes the field getters read the loaded record and stop
                ' falling back to the lookup view model.
                Me.ItemModel = DirectCast(svrGetReply.Model, Tortenix.Models.TeacherFTEModel)
                ' Linked tables and AfterGetItem run before the change notice, so bindings read
                ' the finished state.
                Me.LoadLinkedTables()

                ' AfterGetItem runs only once a model has been set, so it can rely on ItemModel
                ' being present.
                AfterGetItem()
                ' An empty property name tells bindings that every property changed, which also
                ' refreshes the lookup-based TeacherID_* values.
                Me.RaisePropertyChanged("")
                ' This is cleared last, so loading the record does not itself count as an edit.
                Modified = False
            End If
        End If

        ' Item located
        Return svrGetReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Save runs in a fixed order and stops at the first failure: validation, the before-update
    ''' hook, the server update, the after-update hook, then the sync copy. An early stop leaves
    ''' Modified as it was.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim svrOkToSave As Tortenix.Xperios.Core.ServerReplyContext
        Dim objTeacherFTEProxy As TeacherFTEProxy
        Dim svrUpdateReply As Tortenix.Xperios.Core.ServerReplyContext

        ' OKToSave runs first and without awaiting, so a record that fails validation never
        ' reaches the user hook or the server.
        svrOkToSave = OKToSave()
        If svrOkToSave.Success = False Then
            Return svrOkToSave
        End If

        ' A failed BeforeUpdateUserCode reply is returned as it is, and nothing is sent to the
        ' server.
        svrOkToSave = Await Me.BeforeUpdateUserCode()
        If svrOkToSave.Success = False Then
            Return svrOkToSave
        End If

        ' One proxy instance serves both the update and the later sync copy in UpdateLKData.
        objTeacherFTEProxy = New TeacherFTEProxy
        ' Update database
        svrUpdateReply = Await objTeacherFTEProxy.UpdateTeacherFTEAsync(Me.ItemModel, False)
        If svrUpdateReply.Success = False Then
            ' On a server failure its reply is returned as it is, and the after-update hook and
            ' the sync copy are skipped.
            Return svrUpdateReply
        End If

        ' From here on, the reply returned is the after-update hook's, not the server update's.
        svrUpdateReply = Await Me.AfterUpdateUserCode()
        If svrUpdateReply.Success = False Then
            Return svrUpdateReply
        End If

        ' Reset the Modified Indicator
        Me.Modified = False

        ' The sync copy runs only after a successful save and after Modified is cleared. Its
        ' outcome is not checked, so it cannot fail the save.
        Await Me.UpdateLKData(objTeacherFTEProxy)

        Return svrUpdateReply

    End Function

    ''' <summary>
    ''' Mirrors the saved record into the sync store through the given proxy. An added or modified
    ''' record sends all four fields, a deleted one sends only its key, and any other state sends
    ''' nothing. The added-or-modified check is tested first, so it wins if both flags are set.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal TeacherFTEProxy As TeacherFTEProxy) As Task

        ' The sync model is built only for an added or modified record; a deletion sends only the
        ' key.
        Dim objSyncModel As syncTeacherFTEModel
        ' Update sync database
        If Me.ItemModel.WasAddedOrModified() Then
            objSyncModel = New syncTeacherFTEModel
            With objSyncModel
                ' Values are read through this view model's own properties. With ItemModel set
                ' they come from the model, and in design mode they would be the fixed samples.
                .TeacherFTE = Me.TeacherFTE
                .TeacherID = Me.TeacherID
                .FTEDate = Me.FTEDate
                .FTE = Me.FTE
            End With
            ' Update database
            Await TeacherFTEProxy.UpdateTeacherFTEToSyncAsync(True, objSyncModel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            ' The deleted record is identified by the TeacherFTE Guid alone.
            Await TeacherFTEProxy.DeleteTeacherFTEToSyncAsync(True, Me.TeacherFTE, False)
        End If

    End Function

#End Region


#Region " Not Updatable Lookup Fields "

    ''' <summary>
    ''' Fills TeacherLK once per view model from TeacherProxy.TeacherLookupAsync. GetItem calls it
    ''' only for an item without a parent collection.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Dim objTeacherProxy As TeacherProxy
        Dim objTeacherLKList As ServerLKModelListReplyContext(Of LKTeacherModel)

        ' Later calls return at once. The flag is set before the server call, so a second call
        ' made while the first is still waiting also returns True before the list is filled.
        If LookupsLoaded Then
            Return True
        End If

        LookupsLoaded = True
        ' A new TeacherProxy is created for the single lookup call and is not kept afterwards.
        objTeacherProxy = New TeacherProxy
        ' ConfigureAwait(False) lets the rest of this method, including the change notices below,
        ' run on a thread-pool thread rather than in the caller's context.
        objTeacherLKList = Await objTeacherProxy.TeacherLookupAsync("", False).ConfigureAwait(False)

        ' Created to pick up items from code but not in DB
        Dim tmpList As List(Of LKTeacherViewModel)
        tmpList = New List(Of LKTeacherViewModel)
        ' A failed lookup still leaves an empty list and LookupsLoaded True, so it is not retried,
        ' and the method still returns True.
        If objTeacherLKList.Success Then
            ' One LKTeacherViewModel wraps each returned LKTeacherModel, in the order the server
            ' sent them. TeacherID_TeacherLK keeps the first match, so this order decides which of
            ' two entries with the same ID is used.
            For Each rec In objTeacherLKList.ModelList
                Dim tmpVM As New LKTeacherViewModel
                tmpVM.LKTeacherModel = rec
                tmpList.Add(tmpVM)
            Next

            ' Assigning through the setter works even with a parent collection, since only the
            ' getter checks for one.
            TeacherLK = tmpList
        Else
            TeacherLK = New List(Of LKTeacherViewModel)
        End If
        ' Bindings to the available list and the display name are refreshed now that TeacherLK is
        ' filled.
        Me.RaisePropertyChanged(NameOf(Me.AvailableTeacherLK))

        Me.RaisePropertyChanged("Teacher_DisplayName")
        ' TeacherID_DisplayName reads the refreshed list on its next read, so this notice lets
        ' bindings show the name once the teacher can be resolved.
        Me.RaisePropertyChanged(NameOf(TeacherID_DisplayName))

        Return True
    End Function

#End Region

End Class
