' Wraps one teacher-qualification record (a TeacherQualificationModel) for display and editing,
' building on the list-item behaviour of ListModifyItemBaseViewModel. An item works in one of two
' modes. Attached to a TeacherQualificationViewModelCollection, it reports its edits to that
' collection. Standalone, GetItem loads the record itself and LoadLookups fetches the teacher
' lookup list into TeacherLK. Three record columns are editable, and over forty read-only
' TeacherID_* properties project fields of the teacher that TeacherID_TeacherLK resolves and
' caches, each with _Label and _Visible companions that ask user-definition hooks first and then
' fall back to built-in defaults. Save runs checks, user hooks and the proxy update in a fixed
' order, then UpdateLKData pushes the change to a sync store.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

''' <summary>
''' Members used throughout, such as ItemModelBase, Modified, Attached, ViewMode, LKViewModel, ID
''' and the User* hooks, come from ListModifyItemBaseViewModel. This class adds the table's columns,
''' the teacher projections and the proxy calls for one table.
''' </summary>
Public Class TeacherQualificationViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Private m_ Members"

    ''' <summary>
    ''' Backing store for ParentCollection. Nothing means the item is standalone, which makes
    ''' GetItem load its own lookups and is the only case in which TeacherLK can be read without an
    ''' exception.
    ''' </summary>
    Private m_ParentCollection As TeacherQualificationViewModelCollection

#End Region

#Region " Properties"

    ''' <summary>
    ''' A different collection is stored, raises ParentCollection and is copied into the base
    ''' ParentListCollection, so the base class and this class refer to the same parent. When
    ''' ChangePropertyValue returns False, neither the notification nor the base assignment happens.
    ''' </summary>
    Public Property ParentCollection As TeacherQualificationViewModelCollection
        Set(value As TeacherQualificationViewModelCollection)
            If ChangePropertyValue(m_ParentCollection, value, "") Then
                RaisePropertyChanged("ParentCollection")
                '    'Also need to update ParentListCollection in ListModifyViewModel
                MyBase.ParentListCollection = value
            End If
        End Set
        Get
            Return m_ParentCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the base ItemModelBase. Both the getter and the setter go straight through to
    ''' the base, so code using either property sees the same model object. Every editable column
    ''' below reads and writes fields on this model.
    ''' </summary>
    Public Property ItemModel As TeacherQualificationModel
        Get
            Return MyBase.ItemModelBase
        End Get
        Set(value As TeacherQualificationModel)
            MyBase.ItemModelBase = value
        End Set
    End Property

    '3. Database columns for tblTeacherQualification

    <VSEditor("tblTeacherQualification", "TeacherQualification")>
    Public Property TeacherQualification As System.Guid
        Get
            ' In the designer no model or lookup exists, so a fixed sample value is returned
            ' before ItemModel is touched.
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads prefer the loaded model. Without one they fall back to the lookup view
                ' model, and only when both are missing does the getter give up.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TeacherQualification
                Else
                    If Me.LKTeacherQualificationViewModel IsNot Nothing Then
                        ' In the lookup view model the record's own key is stored under the column
                        ' name ID, not TeacherQualification.
                        Return Me.LKTeacherQualificationViewModel.GetValue(Of System.Guid)("ID")
                    Else
                        ' Guid is a value type, so Return Nothing gives the Guid default value
                        ' here, not a null reference.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' The setter dereferences ItemModel directly, so unlike the getter it needs a loaded
            ' model. The old value is captured before the change so that PropertyModified can
            ' receive it.
            Dim OldValue As System.Guid = ItemModel.TeacherQualification
            ' The model's field is handed to ChangePropertyValue, and only a True result raises
            ' the change notification.
            If ChangePropertyValue(ItemModel.TeacherQualification, value, "TeacherQualification") Then
                RaisePropertyChanged("TeacherQualification")
            End If
            ' The flag updates from here on run whether or not the value changed. Assigning the
            ' current value again still marks the model, the item and, when attached, the parent
            ' collection as modified.
            ItemModel.MarkAsModified()
            ' An attached item also sets ParentCollection.Modified. A detached item sets only its
            ' own Modified on the next line.
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            ' PropertyModified runs last, after the model already holds the new value and the
            ' modified flags are set. It receives the column name, the pre-change value and True.
            PropertyModified("TeacherQualification", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherQualification_Label As String
        Get
            Dim LabelStr As String = ""
            ' A user-defined label wins when UserGetLabelDsc returns True. Otherwise
            ' EnsembleViewModel.GetTextString is asked for text under the same key, with the
            ' built-in caption as its second argument.
            If Not UserGetLabelDsc("TeacherQualification", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("TeacherQualification", "Teacher Qualification")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherQualification_Visible As Boolean
        Get
            ' User code decides first: Hide and Show force the answer, and UseDefault applies the
            ' built-in rule below.
            Select Case MyBase.UserCodeCheckVisibility("TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' For this key column both branches return True, so under UseDefault it is
                    ' visible in view and edit mode alike. Only user code returning Hide can hide
                    ' it.
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field rather than
                ' showing it. The same rule applies in every _Visible property in this class.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherQualification_ToolTip As String
        Get
            ' A tooltip from the user definitions takes precedence over the generic prompt.
            Dim ToolTipStr As String = UserDefinedToolTip("TeacherQualification")
            ' VB's = operator treats a Nothing string as equal to "", so a missing tooltip and an
            ' empty one both fall back to the generic prompt.
            If ToolTipStr = "" Then ToolTipStr = "Enter TeacherQualification"
            Return ToolTipStr
        End Get
    End Property

    ''' <summary>
    ''' Read path and modified-flag rules match TeacherQualification, but the lookup fallback reads
    ''' the TeacherID column. A change to this value is what makes TeacherID_TeacherLK resolve a
    ''' different teacher on its next read.
    ''' </summary>
    <VSEditor("tblTeacherQualification", "TeacherID")>
    Public Property TeacherID As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.TeacherID
                Else
                    ' Without a loaded model the teacher key comes from the lookup view model's
                    ' TeacherID column.
                    If Me.LKTeacherQualificationViewModel IsNot Nothing Then
                        Return Me.LKTeacherQualificationViewModel.GetValue(Of System.Guid)("TeacherID")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As System.Guid)
            ' Only TeacherID itself is notified by this setter. TeacherID_DisplayName and the
            ' TeacherID_* projections show the new teacher when they are next read or when a
            ' blank-name notification such as the one in GetItem is raised.
            Dim OldValue As System.Guid = ItemModel.TeacherID
            If ChangePropertyValue(ItemModel.TeacherID, value, "TeacherID") Then
                RaisePropertyChanged("TeacherID")
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("TeacherID", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim LabelStr As String = ""
            ' Here the user-definition key and the GetTextString key are both TeacherID. The
            ' projection labels further down differ: they use a TeacherID_-prefixed user key and
            ' the bare column name as the text key.
            If Not UserGetLabelDsc("TeacherID", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("TeacherID", "Teacher ID")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("TeacherID")
            If ToolTipStr = "" Then ToolTipStr = "Enter TeacherID"
            Return ToolTipStr
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute records a 100-character limit for this column. The setter itself
    ''' neither truncates nor checks the length.
    ''' </summary>
    <VSEditor("tblTeacherQualification", "QualificationDsc", MaxLength:=100)>
    Public Property QualificationDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer shows a bracketed sample text instead of a model value.
                Return "(QualificationDsc Value)"
            Else
                ' Falls back in the same order as the Guid columns: model, then lookup view model,
                ' then Nothing. Because String is a reference type, Nothing is a real null here.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.QualificationDsc
                Else
                    If Me.LKTeacherQualificationViewModel IsNot Nothing Then
                        Return Me.LKTeacherQualificationViewModel.GetValue(Of String)("QualificationDsc")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored completely: there is no value change, no notification
            ' and no modified flag. An empty string is not Nothing, so it is stored and flagged
            ' like any other text.
            If value IsNot Nothing Then
                ' The old text is captured only inside the Nothing check, so an ignored assignment
                ' never reaches PropertyModified.
                Dim OldValue As String = ItemModel.QualificationDsc
                If ChangePropertyValue(ItemModel.QualificationDsc, value, "QualificationDsc") Then
                    RaisePropertyChanged("QualificationDsc")
                End If
                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("QualificationDsc", OldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property QualificationDsc_Label As String
        Get
            Dim LabelStr As String = ""
            ' The built-in caption is Qualification, not the column name, and it is used when user
            ' definitions and GetTextString supply nothing better.
            If Not UserGetLabelDsc("QualificationDsc", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("QualificationDsc", "Qualification")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property QualificationDsc_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("QualificationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        ' In view mode a description that is Nothing or empty hides the field,
                        ' since VB's = treats Nothing as equal to "". In edit mode the field stays
                        ' visible whatever it holds.
                        If QualificationDsc = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property QualificationDsc_ToolTip As String
        Get
            Dim ToolTipStr As String = UserDefinedToolTip("QualificationDsc")
            ' The fallback prompt is built from the raw column name, QualificationDsc, not from
            ' the label text.
            If ToolTipStr = "" Then ToolTipStr = "Enter QualificationDsc"
            Return ToolTipStr
        End Get
    End Property

#End Region

#Region " Form Layout Override"

    ''' <summary>
    ''' A positive width from the user definitions overrides the default. A width of zero or less
    ''' falls back to the default.
    ''' </summary>
    Public ReadOnly Property FormWidth As Integer
        Get
            If UserGetFormWidth() > 0 Then
                ' UserGetFormWidth is called a second time here, so the returned width is whatever
                ' this second call yields.
                Return UserGetFormWidth()
            Else
                ' VB has no octal literals with a leading zero (octal uses &O), so 0800 is simply
                ' 800.
                Return 0800
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as FormWidth: a positive user-defined height wins, and otherwise the
    ''' default applies.
    ''' </summary>
    Public ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then
                Return UserGetFormHeight()
            Else
                ' 0300 is decimal 300, just as 0800 is 800 above.
                Return 0300
            End If
        End Get
    End Property

#End Region '' Form Layout Override

    '5. LK collections and LKViewModels 

    Private Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of ILKTeacherQualificationViewModel)

    ''' <summary>
    ''' Exposes the base LKViewModel, which InitLookupViewModel fills with a new
    ''' LKTeacherQualificationViewModel. The editable getters read from it only when ItemModel is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LKTeacherQualificationViewModel As LKTeacherQualificationViewModel
        Get
            Return LKViewModel
        End Get
    End Property

#Region " List/Item Methods"

    ''' <summary>
    ''' A standalone item has no parent record card and returns Nothing. An item in a collection
    ''' takes its record card from the collection.
    ''' </summary>
    Public ReadOnly Property ParentRecordCardViewModel As IRecordCardBaseViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentRecordCardViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ParentRecordCardViewModel: Nothing when standalone, otherwise the collection's
    ''' container.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If Me.ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return Me.ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' The order of steps matters. ParentCollection must be set before the attach step, because
    ''' attaching adds this item to ParentCollection.vmList, and ViewModelInitialisation runs last.
    ''' </summary>
    Public Sub New(ParentCollection As TeacherQualificationViewModelCollection, Attach As Boolean)
        ' Assigns through the property setter, so the base ParentListCollection is updated at the
        ' same time.
        Me.ParentCollection = ParentCollection
        ' The flag is stored even when Attach is False. From then on the setters flag only the
        ' item's own Modified and leave the collection's flag alone.
        Me.Attached = Attach
        ' Attaching means the collection's vmList holds this item from construction onward, before
        ' any model has been assigned.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

#End Region '' List/Item Methods

    ''' <summary>
    ''' Starts the item on its first tab and registers the type name that user definitions use. The
    ''' menu toolbar is built only outside the designer.
    ''' </summary>
    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0

        'Defines name for this object type, used in user definitions for tables
        '  and menus that may refer to this object type
        ItemTypeDsc = "TeacherQualifications"

        If Not Bootstrapper.isDesignMode Then
            DefineMenuToolBar()
        End If
    End Sub

    ''' <summary>
    ''' GetItem calls this after storing a freshly loaded model. Its body is empty, so no linked
    ''' collections are loaded for this record type.
    ''' </summary>
    Protected Overrides Sub LoadLinkedTables()
        '6. Load LK Collections 
    End Sub

    ''' <summary>
    ''' Creates the lookup view model around an empty LKTeacherQualificationModel. This is the
    ''' object LKTeacherQualificationViewModel returns and the editable getters fall back to.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        LKViewModel = New LKTeacherQualificationViewModel With {.LKTeacherQualificationModel = New LKTeacherQualificationModel()}
    End Sub

#Region " Foreign Keys"

    ''' <summary>
    ''' Full teacher lookup list for a standalone item, filled by LoadLookups. It stays Nothing
    ''' until then.
    ''' </summary>
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            ' Reading the list throws whenever the item belongs to a parent collection, so only
            ' standalone items can use it.
            If ParentCollection IsNot Nothing Then Throw New Exception("You cannot refer to TeacherLK When using this model with a parent collection")
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            If ChangePropertyValue(m_TeacherLK, value, "") Then RaisePropertyChanged("Teacher")
        End Set
    End Property

    ''' <summary>
    ''' Prefers the list that the base GetAvailableLK produces. Only when that returns Nothing does
    ''' it fall back to TeacherLK, dropping archived teachers.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            'Return any records that match the ParentRCViewModel
            Dim TeacherLKByRCQuery As IEnumerable(Of LKTeacherViewModel) = GetAvailableLK(Of LKTeacherViewModel)()
            If TeacherLKByRCQuery IsNot Nothing Then
                Return TeacherLKByRCQuery.ToList()
            Else
                '    'Not linked to Container VM with LK collection, so select directly from LK collections
                If Me.TeacherLK IsNot Nothing Then
                    ' Example: a TeacherLK of three teachers, one with Archive set to True, yields
                    ' a new two-item list. With no TeacherLK either, the property returns Nothing.
                    ' Each call builds a fresh List.
                    Return (From x In Me.TeacherLK Where x.Archive = False).ToList()
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cache of the last teacher matched for TeacherID. The getter below treats it as stale as soon
    ''' as its ID no longer equals TeacherID.
    ''' </summary>
    Private m_TeacherID_TeacherLK As LKTeacherViewModel
    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            ' With no lookup list loaded the result is Nothing, and the cache is neither read nor
            ' cleared.
            If Me.TeacherLK Is Nothing Then
                Return Nothing
            Else
                ' The cached match is reused while its ID still equals TeacherID. A changed
                ' TeacherID, or an empty cache, triggers a linear scan of TeacherLK in list order,
                ' and the first teacher with that ID wins. With no match,
                ' Nothing is returned.
                If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> Me.TeacherID Then
                    m_TeacherID_TeacherLK = Nothing
                    For Each LK As LKTeacherViewModel In Me.TeacherLK
                        If LK.ID = Me.TeacherID Then
                            m_TeacherID_TeacherLK = LK
                            Exit For
                        End If
                    Next
                End If
                Return m_TeacherID_TeacherLK
            End If
        End Get
        Set(value As LKTeacherViewModel)
            ' The cache is replaced first. Setting Nothing only clears it and leaves TeacherID as
            ' it was, so the next read searches TeacherLK again.
            m_TeacherID_TeacherLK = value
            If m_TeacherID_TeacherLK IsNot Nothing Then
                ' Choosing a teacher whose ID already equals TeacherID only stores it in the
                ' cache. TeacherID is not written and no flag is set.
                If Me.TeacherID <> m_TeacherID_TeacherLK.ID Then
                    ' Goes through the TeacherID setter, so the model is marked and
                    ' PropertyModified runs as for a direct edit.
                    Me.TeacherID = m_TeacherID_TeacherLK.ID
                    ' Flags the parent collection when the item is attached, and otherwise the
                    ' item's own Modified.
                    If Me.Attached Then ParentCollection.Modified = True Else Modified = True

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves through TeacherID_TeacherLK, so it reuses the cached match. It returns Nothing when
    ''' no teacher matches or no lookup list is loaded. LoadLookups raises a notification for this
    ''' name once the list arrives.
    ''' </summary>
    Public ReadOnly Property TeacherID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DisplayName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every TeacherID_* projection below follows this shape: a fixed sample in the designer,
    ''' otherwise the matching field of TeacherID_TeacherLK, or Nothing when no teacher matches.
    ''' They are read-only, and the VSEditor attribute names the source table and column, here
    ''' LastName of tblContact with a 30-character limit.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.LastName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user-definition key carries the TeacherID_ prefix, while the GetTextString key is the
    ''' bare column name. A user label can therefore be specific to this screen, while the fallback
    ''' text is looked up under LastName.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_LastName", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        ' In view mode a missing teacher and a teacher with an empty last name
                        ' both hide the field, because Nothing compares equal to "" here.
                        If TeacherID_LastName = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Return Nothing in a Date? property gives a null value. A missing teacher therefore reads as
    ''' having no date rather than a default date.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer sample is parsed from text by CDate, which applies the current
                ' culture's date rules.
                Return CDate("01-Jan-2000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DateStarted
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A value formatted by user code wins when UserGetFormattedValue returns True. Otherwise the
    ''' date is written with the pattern dd-MMM-yy: a two-digit day, the culture's abbreviated month
    ''' name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_DateStarted", FormattedStr) Then Return FormattedStr
            If TeacherID_DateStarted IsNot Nothing Then
                ' The UI culture is used rather than the formatting culture, so month
                ' abbreviations follow the display language.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
            End If
            ' Reached only when user code supplies nothing and there is no date. The string
            ' returned is FormattedStr as it stands after the hook call.
            Return FormattedStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DateStarted", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        ' Unlike the text fields, a date field is hidden in view mode only when
                        ' the value is Nothing.
                        If TeacherID_DateStarted Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as DateStarted: the same null handling, formatting and view-mode
    ''' hiding, under its own DateFinished keys.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DateFinished
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_DateFinished", FormattedStr) Then Return FormattedStr
            If TeacherID_DateFinished IsNot Nothing Then
                ' Uses the same dd-MMM-yy pattern and UI culture as the other date fields, so all
                ' dates on the form render alike.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
            End If
            Return FormattedStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DateFinished", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DateFinished Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text projection limited to 20 characters by its attribute. It is always shown in edit mode
    ''' and hidden in view mode when Nothing or empty.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PayReference Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.PayReference
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_PayReference", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_PayReference = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This projection is an Integer, so Return Nothing yields 0 when no teacher matches. That
    ''' result cannot be told apart from a teacher whose basis code is 0.
    ''' </summary>
    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property TeacherID_ContractBasis As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 0
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.ContractBasis
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' After the user hook, codes map as follows: 0 gives Claims, 1 gives Contract, 2 gives Sub
    ''' Contract, and any other code, such as 3 or -1, gives an empty result. With no matching
    ''' teacher the value is 0, so the text reads Claims.
    ''' </summary>
    Public ReadOnly Property TeacherID_ContractBasis_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_ContractBasis", FormattedStr) Then Return FormattedStr
            Select Case TeacherID_ContractBasis
                Case 0
                    Return "Claims"
                Case 1
                    Return "Contract"
                Case 2
                    Return "Sub Contract"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_ContractBasis", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_ContractBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        ' In view mode code 0 hides the field. A Claims basis and a missing
                        ' teacher are therefore both hidden, while codes 1 and 2 are shown.
                        If TeacherID_ContractBasis = 0 Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean projection: Return Nothing yields False, so a missing teacher reads the same as a
    ''' teacher who is not qualified.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.QualifiedTeacher
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        ' A Boolean has no empty state to test, so under UseDefault this field is
                        ' visible in view and edit mode alike.
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text projection limited to 12 characters by its VSEditor attribute. It is hidden in view
    ''' mode when Nothing or empty.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DfEENo Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DfEENo
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim LabelStr As String = ""
            ' The fallback caption splits the column name as Df EENo. A label from the user
            ' definitions replaces it.
            If Not UserGetLabelDsc("TeacherID_DfEENo", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DfEENo = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 30 characters and taken from the teacher table, not the contact table.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TravelBase Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.TravelBase
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_TravelBase", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_TravelBase = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The four pay-code projections (StdPayCode, BackPayCode, SickPayCode and ExpensesCode) share
    ''' this shape and a 10-character limit, and each is hidden in view mode when empty.
    ''' </summary>
    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_StdPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StdPayCode Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.StdPayCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_StdPayCode_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_StdPayCode", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_StdPayCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_StdPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_StdPayCode = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape and limit as StdPayCode, read from the teacher's BackPayCode.
    ''' </summary>
    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_BackPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BackPayCode Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.BackPayCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BackPayCode_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_BackPayCode", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_BackPayCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_BackPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_BackPayCode = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape and limit as StdPayCode, read from the teacher's SickPayCode.
    ''' </summary>
    <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_SickPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SickPayCode Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.SickPayCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_SickPayCode_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_SickPayCode", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_SickPayCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_SickPayCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_SickPayCode = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape and limit as StdPayCode, read from the teacher's ExpensesCode.
    ''' </summary>
    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_ExpensesCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExpensesCode Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.ExpensesCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_ExpensesCode_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_ExpensesCode", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_ExpensesCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_ExpensesCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_ExpensesCode = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Guid? rather than Guid, so a missing teacher gives a null value. The view-mode rule uses
    ''' that null to hide the field.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.Area
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_Area", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("Area", "Area")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        ' Only a null value hides the field. Any Guid value, whatever it is, keeps
                        ' the field visible.
                        If TeacherID_Area Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The raw key is returned as it stands. This class does not turn it into a name for display.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.Faculty
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_Faculty", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("Faculty", "Faculty")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_Faculty Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another nullable key projection. It is hidden in view mode only when null.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherContract")>
    Public ReadOnly Property TeacherID_TeacherContract As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.TeacherContract
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherContract_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_TeacherContract", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("TeacherContract", "Teacher Contract")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherContract_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_TeacherContract Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable key taken from the teacher, with the same null-means-hidden rule in view mode.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.LineManager
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_LineManager", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("LineManager", "Line Manager")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_LineManager Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the teacher. A missing teacher reads as False, and the field is visible in
    ''' both modes under UseDefault.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.VisionModerator
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionModerator", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("VisionModerator", "Vision Moderator")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean shape as VisionModerator, read from the teacher's VisionAdministrator field.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.VisionAdministrator
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionAdministrator", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("VisionAdministrator", "Vision Administrator")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date from the teacher. It is formatted with dd-MMM-yy and hidden in view mode when
    ''' null.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DBSCheck
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-formatted value takes precedence. Otherwise the date is formatted under the UI
    ''' culture, and when there is no date the unchanged FormattedStr is returned.
    ''' </summary>
    Public ReadOnly Property TeacherID_DBSCheck_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_DBSCheck", FormattedStr) Then Return FormattedStr
            If TeacherID_DBSCheck IsNot Nothing Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
            End If
            Return FormattedStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheck", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DBSCheck", "DBSCheck")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DBSCheck Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second date in this group, sharing the same null handling and formatting as DBSCheck.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DBSCheckSubmit
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_DBSCheckSubmit", FormattedStr) Then Return FormattedStr
            If TeacherID_DBSCheckSubmit IsNot Nothing Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
            End If
            Return FormattedStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckSubmit", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DBSCheckSubmit", "DBSCheck Submit")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DBSCheckSubmit Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text reference limited to 30 characters. It is hidden in view mode when Nothing or empty.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckRef Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DBSCheckRef
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckRef", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DBSCheckRef", "DBSCheck Ref")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DBSCheckRef = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date with the same formatting and hiding rules as the other dates in this group.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property TeacherID_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DBSFormSentToContactDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_DBSFormSentToContactDate", FormattedStr) Then Return FormattedStr
            If TeacherID_DBSFormSentToContactDate IsNot Nothing Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormSentToContactDate)
            End If
            Return FormattedStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSFormSentToContactDate", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DBSFormSentToContactDate Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date with the same formatting and hiding rules as the other dates in this group.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DBSFormReturnedFromContactDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_DBSFormReturnedFromContactDate", FormattedStr) Then Return FormattedStr
            If TeacherID_DBSFormReturnedFromContactDate IsNot Nothing Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSFormReturnedFromContactDate)
            End If
            Return FormattedStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSFormReturnedFromContactDate", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DBSFormReturnedFromContactDate Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The longest text projection here, with a 255-character limit in its attribute. It is hidden
    ''' in view mode when Nothing or empty.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property TeacherID_DBSCheckNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DBSCheckNotes Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.DBSCheckNotes
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_DBSCheckNotes", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("DBSCheckNotes", "DBSCheck Notes")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckNotes_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_DBSCheckNotes = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date, formatted with dd-MMM-yy under the UI culture unless user code supplies the
    ''' text.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPAExpires")>
    Public ReadOnly Property TeacherID_BOPAExpires As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.BOPAExpires
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Formatted As String
        Get
            Dim FormattedStr As String = ""
            If Me.UserGetFormattedValue("TeacherID_BOPAExpires", FormattedStr) Then Return FormattedStr
            If TeacherID_BOPAExpires IsNot Nothing Then
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_BOPAExpires)
            End If
            Return FormattedStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_BOPAExpires", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("BOPAExpires", "BOPAExpires")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPAExpires_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_BOPAExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_BOPAExpires Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable key projection. It is hidden in view mode only when null.
    ''' </summary>
    <VSEditor("tblTeacher", "BOPALocalAuthority")>
    Public ReadOnly Property TeacherID_BOPALocalAuthority As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.BOPALocalAuthority
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPALocalAuthority_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_BOPALocalAuthority", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("BOPALocalAuthority", "BOPALocal Authority")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_BOPALocalAuthority_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_BOPALocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_BOPALocalAuthority Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text limited to 20 characters. Its fallback caption is the column name unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "NINumber", MaxLength:=20)>
    Public ReadOnly Property TeacherID_NINumber As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(NINumber Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.NINumber
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_NINumber_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_NINumber", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("NINumber", "NINumber")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_NINumber_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_NINumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_NINumber = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable key projection, returned as a raw Guid and hidden in view mode only when null.
    ''' </summary>
    <VSEditor("tblTeacher", "JobRole")>
    Public ReadOnly Property TeacherID_JobRole As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.JobRole
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_JobRole_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_JobRole", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("JobRole", "Job Role")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_JobRole_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_JobRole")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_JobRole Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 10 characters, reached through the same teacher lookup entry
    ''' as the teacher-table fields.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property TeacherID_Title As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Title Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.Title
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_Title", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("Title", "Title")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Title_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_Title = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 30 characters. It is hidden in view mode when Nothing or
    ''' empty.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.FirstName
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_FirstName", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_FirstName_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_FirstName = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 100 characters. No format check is applied here.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property TeacherID_Email As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Email Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.Email
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_Email", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("Email", "Email")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Email_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_Email")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_Email = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape and 100-character limit as Email, read from the WorkEmail field.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property TeacherID_WorkEmail As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.WorkEmail
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_WorkEmail", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("WorkEmail", "Work Email")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_WorkEmail_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_WorkEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_WorkEmail = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 20 characters. The fallback caption is Mobile 1.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property TeacherID_Mobile1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.Mobile1
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_Mobile1", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("Mobile1", "Mobile 1")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Mobile1_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_Mobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_Mobile1 = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 50 characters, like the other address lines.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.AddressLine1
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_AddressLine1", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine1_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, with the same 50-character limit and hiding rule as the first.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property TeacherID_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.AddressLine2
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_AddressLine2", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_AddressLine2_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 50 characters. It is hidden in view mode when Nothing or
    ''' empty.
    ''' </summary>
    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property TeacherID_Town As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Town Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.Town
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_Town", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("Town", "Town")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Town_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_Town = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 50 characters, with the same view-mode hiding rule.
    ''' </summary>
    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property TeacherID_County As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(County Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.County
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_County", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("County", "County")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_County_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_County = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact-table text limited to 10 characters. No format check is applied here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property TeacherID_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                Dim LK As LKTeacherViewModel = Me.TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.PostCode
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_PostCode", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_PostCode_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_PostCode = "" Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable contact key read from the contact table. It is hidden in view mode only when null.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property TeacherID_ZendevioContactID As System.Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.ZendevioContactID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_ZendevioContactID", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_ZendevioContactID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        If TeacherID_ZendevioContactID Is Nothing Then Return False
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean from the contact table. A missing teacher reads as False, and the field is always
    ''' visible under UseDefault.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TeacherID_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.BlockAllCommunication
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_BlockAllCommunication", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean from the teacher table, with the same False-when-missing and always-visible rules.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property TeacherID_VisionLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.VisionLicenceAllocated
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_VisionLicenceAllocated", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionLicenceAllocated_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_VisionLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean shape as VisionLicenceAllocated, read from the teacher's
    ''' AppraiseLicenceAllocated field.
    ''' </summary>
    <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.AppraiseLicenceAllocated
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_AppraiseLicenceAllocated", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_AppraiseLicenceAllocated_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_AppraiseLicenceAllocated")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the same Archive flag that AvailableTeacherLK filters on in its fallback path. Here
    ''' it is shown as a plain Boolean that reads False when no teacher matches.
    ''' </summary>
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property TeacherID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Dim LK As LKTeacherViewModel = TeacherID_TeacherLK
                If LK IsNot Nothing Then
                    Return LK.Archive
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Label As String
        Get
            Dim LabelStr As String = ""
            If Not UserGetLabelDsc("TeacherID_Archive", LabelStr) Then LabelStr = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return LabelStr
        End Get
    End Property

    Public ReadOnly Property TeacherID_Archive_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("TeacherID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = 0 Then 'View mode
                        Return True
                    Else
                        'Edit mode display logic
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " DesignMode Support"

    ''' <summary>
    ''' Each read builds a new, unsaved instance with its own new collection. Passing True attaches
    ''' it, so it is also added to that collection's vmList.
    ''' </summary>
    Public Shared ReadOnly Property TeacherQualificationViewModel_DesignMode As TeacherQualificationViewModel
        Get
            'Create an instance of the TeacherQualificationViewModel ViewModel
            Dim DesignVM As New TeacherQualificationViewModel(New TeacherQualificationViewModelCollection(), True)

            'Create an instance of the TeacherQualification Model
            Dim LM As New TeacherQualificationModel
            ' A blank model is stored after construction through the base property, so ItemModel
            ' is not Nothing on the design instance.
            DesignVM.ItemModelBase = LM

            Return DesignVM
        End Get
    End Property

#End Region

#Region " Data Access"

    ''' <summary>
    ''' Stores the key on the item before delegating, because the overload below reads ID for the
    ''' proxy call and for its not-found message.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The mask is stored on the item before the refresh check, so it is recorded even when no
        ' fetch follows.
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When the base UpdateRequired reports that no refresh is needed, a new ServerReplyContext
        ' is returned without any server call and the current model is kept.
        If Not UpdateRequired() Then Return New ServerReplyContext()

        ' Only a standalone item loads its own teacher lookup list. LoadLookups always returns
        ' True, so LookupsLoaded ends up True after this call.
        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookups()
        End If

        ' The BeforeGetItem hook runs after lookups and before the fetch, so anything it does can
        ' rely on TeacherLK already being loaded for a standalone item.
        BeforeGetItem()
        Dim Proxy As New TeacherQualificationProxy()
        Dim Result As ServerModelReplyContext(Of TeacherQualificationModel) = Await Proxy.GetTeacherQualificationAsync(ID, False)
        If Result.Success Then
            ' A successful call that returns no model is turned into a failure: ResultInformation
            ' is cleared, Success is set to False and the error names the missing ID. The existing
            ' ItemModel is left as it was.
            If Result.Model Is Nothing Then
                Result.ResultInformation = ""
                Result.Success = False
                Result.ErrorContext = New ErrorContext(String.Format("TeacherQualification with ID {0} not found", ID), "", "")
                Return Result.ToServerReplyContext()
            End If
            ' The model is stored first. Linked tables and the AfterGetItem hook then run against
            ' it, and an empty-name PropertyChanged tells bindings that every property may have
            ' changed.
            ItemModel = Result.Model
            LoadLinkedTables()
            AfterGetItem()
            RaisePropertyChanged("")
            ' Modified is cleared last, so the load itself does not count as an edit. A failed
            ' call skips this whole block and returns the failure with the item untouched.
            Modified = False
        End If
        Return Result.ToServerReplyContext()
    End Function

    ''' <summary>
    ''' Each step returns early on the first unsuccessful ServerReplyContext: OKToSave, the
    ''' before-update user hook, the proxy update and then the after-update hook. A failure at any
    ''' step leaves Modified set and skips the sync update.
    ''' </summary>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim Result As ServerReplyContext = OKToSave()
        If Not Result.Success Then Return Result

        Result = Await BeforeUpdateUserCode()
        If Not Result.Success Then Return Result

        Dim Proxy As New TeacherQualificationProxy()
        ' The whole ItemModel is sent to the proxy, whatever its modified state, once the checks
        ' and the before-update hook have passed.
        Result = Await Proxy.UpdateTeacherQualificationAsync(ItemModel, False)
        If Not Result.Success Then Return Result

        Result = Await AfterUpdateUserCode()
        If Not Result.Success Then Return Result

        ' Modified is cleared only after the after-update hook succeeds. The value returned is the
        ' after-update hook's result, and nothing from UpdateLKData is returned.
        Modified = False
        ' The same proxy instance that performed the update is reused for the sync call.
        Await UpdateLKData(Proxy)
        Return Result
    End Function

    ''' <summary>
    ''' Chooses the sync action from the model's own change state. Added or modified records send a
    ''' sync model built from the three editable properties, deleted records send only the
    ''' TeacherQualification key, and an unchanged model sends nothing.
    ''' </summary>
    Public Async Function UpdateLKData(TeacherQualificationProxy As TeacherQualificationProxy) As Task
        ' WasAddedOrModified is checked first, so the delete branch runs only when that check is
        ' False.
        If ItemModel.WasAddedOrModified() Then
            ' The values are read through the view-model properties, which take them from
            ' ItemModel when a model is loaded.
            Dim SyncModel As New syncTeacherQualificationModel With {
                .TeacherQualification = TeacherQualification,
                .TeacherID = TeacherID,
                .QualificationDsc = QualificationDsc}
            Await TeacherQualificationProxy.UpdateTeacherQualificationToSyncAsync(True, SyncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            Await TeacherQualificationProxy.DeleteTeacherQualificationToSyncAsync(True, TeacherQualification, False)
        End If
    End Function

    ''' <summary>
    ''' Runs the teacher lookup at most once per item. LookupsLoaded is set before the first await,
    ''' so a second call made while the first is still waiting returns True at once, before the list
    ''' exists.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True

            Dim Proxy As New TeacherProxy()
            ' ConfigureAwait(False) lets the rest of this method, including the TeacherLK
            ' assignment and the change notifications, continue on a thread-pool thread rather
            ' than in the caller's context.
            Dim TeacherReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await Proxy.TeacherLookupAsync("", False).ConfigureAwait(False)
            Dim TeacherList As New List(Of LKTeacherViewModel)
            ' On success each lookup model is wrapped in its own LKTeacherViewModel, in the order
            ' the server returned them.
            If TeacherReply.Success Then
                For Each LM As LKTeacherModel In TeacherReply.ModelList
                    Dim LKVM As New LKTeacherViewModel()
                    LKVM.LKTeacherModel = LM
                    TeacherList.Add(LKVM)
                Next
                TeacherLK = TeacherList
            Else
                ' A failed lookup leaves an empty list rather than Nothing. The fallback in
                ' AvailableTeacherLK then yields an empty list, and TeacherID_TeacherLK finds no
                ' match.
                TeacherLK = New List(Of LKTeacherViewModel)
            End If

            ' These notifications make bindings re-read the lookup-dependent properties. The
            ' individual TeacherID_* field projections are not named here.
            RaisePropertyChanged("AvailableTeacherLK")
            RaisePropertyChanged("Teacher_DisplayName")
            RaisePropertyChanged("TeacherID_DisplayName")
        End If
        ' The result is True whether or not the lookup call succeeded, and also when lookups were
        ' already loaded.
        Return True
    End Function

#End Region

End Class
