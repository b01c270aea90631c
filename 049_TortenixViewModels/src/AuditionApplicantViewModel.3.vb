' Wraps one audition-applicant record for bound views. Each field comes as a value property with
' label, visibility and tooltip companions, and optional values also get a checkbox and, for
' dates, formatted text. Value getters read from ItemModel when one exists, otherwise from the
' lookup view model by column name, and return placeholder values in design mode. Setters write
' through to ItemModel, flag this item and, when attached, its parent collection as modified, and
' pass the old value to PropertyModified. The constructor links the instance to its parent
' collection before building the child item collection, which LoadLinkedTables later fills from
' ItemModel.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels.BaseViewModel
Imports Tortenix.Core.ViewModels.UpdateableViewModel
Imports System.Linq
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Collections.Generic

#Disable Warning IDE0053 ' Use expression body for lambda expressions
Partial Public Class AuditionApplicantViewModel
	Inherits PupilActivityViewModel

    ''' <summary>
    ''' Backing field for CurrentAuditionApplicantItemViewModel, the child item the view currently
    ''' has selected.
    ''' </summary>
    Private m_CurrentAuditionApplicantItemViewModel As AuditionApplicantItemViewModel
    ''' <summary>
    ''' Backing store for AuditionLK, read back only when this view model has no parent collection.
    ''' </summary>
    Private m_AuditionLK As List(Of LKAuditionViewModel)
    Private m_AuditionDetails_Expanded As Boolean = False
    Private AuditionItemsLoaded As Boolean = False

    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            ' Visibility follows one pattern throughout: a user rule of Hidden or Shown wins
            ' outright. Under Default, edit modes always show the field, while View mode shows it
            ' only when it holds a value. Any other enum result falls through to False.
            Select Case UserCodeCheckVisibility("LeaveRequestDate")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Shown : Return True
                Case CheckVisibilityEnum.Default
                    If (ViewMode = ViewModeEnum.View) Then
                        ' In View mode an empty date would show only a blank control, so the field
                        ' is hidden when the date has no value.
                        Return LeaveRequestDate.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim sToolTip As String
            ' A user-defined tooltip takes priority. VB string "=" treats Nothing as equal to "",
            ' so a missing tooltip and an empty one both fall back to the generic prompt.
            sToolTip = UserDefinedToolTip("LeaveRequestDate")
            If sToolTip = "" Then sToolTip = "Enter LeaveRequestDate"
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public Property LeaveRequestInfo As String
        Set(value As String)
            ' Assigning Nothing is ignored entirely: the stored text stays as it was and nothing
            ' is flagged as modified. Clearing the field therefore needs an empty string.
            If value IsNot Nothing Then
                ' The old value is captured before the write so that PropertyModified receives
                ' what the field held beforehand. Like every setter here, this reads ItemModel
                ' without a null check, so ItemModel must already exist.
                Dim LeaveRequestInfoOld As String = ItemModel.LeaveRequestInfo
                ' ChangePropertyValue reports whether the stored value actually changed, and only
                ' then is a change notification raised for the binding.
                If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then RaisePropertyChanged("LeaveRequestInfo")
                ' These flags are set even when the new value equals the old one, so reassigning
                ' the same text still marks the record, and an attached parent collection, as
                ' modified.
                ItemModel.MarkAsModified()
                ' Only an attached instance sits in ParentCollection.vmList, so only then is the
                ' collection's modified flag raised.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveRequestInfo", LeaveRequestInfoOld, True)
            End If
        End Set
        Get
            ' Design mode returns a placeholder so designers show something without a loaded
            ' record.
            If Bootstrapper.isDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                ' The live record in ItemModel takes precedence. Without one, the value comes from
                ' the lookup row by column name, and with neither the result is Nothing.
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LeaveRequestInfo
                ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim strName As String = ""
            ' UserGetLabelDsc fills strName and returns True when a user label exists. Otherwise
            ' the text comes from GetTextString keyed by the column name, with the English caption
            ' given as its default.
            If Not Me.UserGetLabelDsc("LeaveRequestInfo", strName) Then strName = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            Return strName
        End Get
    End Property

    ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Shown : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' VB treats Nothing = "" as True, so in View mode both a null and an empty
                        ' value hide the field.
                        If LeaveRequestInfo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("LeaveRequestInfo")
            If sToolTip = "" Then sToolTip = "Enter LeaveRequestInfo"
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public Property LeaveReason As Guid?
        Set(value As Guid?)
            ' Unlike the string setters, this one has no Nothing guard, because clearing the
            ' reason is how LeaveReason_IsChecked unchecks it.
            Dim LeaveReasonOld As Guid? = ItemModel.LeaveReason
            If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") Then RaisePropertyChanged("LeaveReason")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("LeaveReason", LeaveReasonOld, True)
        End Set
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    ' Returns Nothing when the stored reason has no value, so callers testing
                    ' HasValue see an absent reason.
                    If ItemModel.LeaveReason.HasValue Then Return ItemModel.LeaveReason Else Return Nothing
                ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ReadOnly Property LeaveReason_Label As String
        Get
            Dim strName As String = ""
            ' Same label fallback as the other fields: a user description first, then the text
            ' resource with the default caption.
            If Not Me.UserGetLabelDsc("LeaveReason", strName) Then strName = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            Return strName
        End Get
    End Property

    ''' <summary>
    ''' Checkbox companion for the optional reason: it reads as checked exactly when LeaveReason
    ''' holds a value.
    ''' </summary>
    Property LeaveReason_IsChecked As Boolean
        Get
            Return LeaveReason.HasValue
        End Get
        Set(value As Boolean)
            ' The previous checked state is captured so PropertyModified can report the
            ' transition, e.g. False to True when a reason is first picked.
            Dim existing As Boolean = LeaveReason.HasValue
            If Not value Then
                ' Unchecking clears the reason through the LeaveReason setter, which flags the
                ' record as modified.
                LeaveReason = Nothing
            Else
                ' With no lookup entries there is nothing to select, so the reason stays unset and
                ' the getter keeps returning False. The notifications below still fire, which lets
                ' the bound checkbox fall back to unchecked.
                If (AvailableLeaveReasonLK.Count = 0) Then
                    DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
                Else
                    ' Checking picks the first available lookup entry through
                    ' LeaveReason_LeaveReasonLK as a default the user can then change.
                    LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK(0)
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
            End If

            ' Raised on every path so the checkbox and the field's visibility are re-read
            ' whichever branch ran.
            RaisePropertyChanged("LeaveReason_IsChecked")
            RaisePropertyChanged("LeaveReason_Visible")

            PropertyModified("LeaveReason_IsChecked", existing, True)
        End Set
    End Property

    ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReason")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Shown : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode an unset reason is hidden rather than shown as an empty
                        ' selection.
                        Return LeaveReason.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("LeaveReason")
            If sToolTip = "" Then sToolTip = "Enter LeaveReason"
            Return sToolTip
        End Get
    End Property

    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public Property LeaveReasonInfo As String
        Set(value As String)
            ' A Nothing assignment is ignored, so the stored text is only replaced by a real
            ' string, including "".
            If value IsNot Nothing Then
                Dim LeaveReasonInfoOld As String = ItemModel.LeaveReasonInfo
                If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then RaisePropertyChanged("LeaveReasonInfo")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("LeaveReasonInfo", LeaveReasonInfoOld, True)
            End If
        End Set
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.LeaveReasonInfo
                ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim strName As String = ""
            If Not Me.UserGetLabelDsc("LeaveReasonInfo", strName) Then strName = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            Return strName
        End Get
    End Property

    ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveReasonInfo")
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.Shown : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.View Then
                        ' Null and empty text both count as empty in VB comparison, so neither
                        ' shows in View mode.
                        If LeaveReasonInfo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim sToolTip As String
            sToolTip = UserDefinedToolTip("LeaveReasonInfo")
            If sToolTip = "" Then sToolTip = "Enter LeaveReasonInfo"
            Return sToolTip
        End Get
    End Property

    ReadOnly Property FinishDate_Formatted As String
        Get
            Dim strFinishDate As String = ""
            Dim bUseStandardFormat As Boolean = True
            ' UserGetFormattedValue returns True when user code supplies the text, and the
            ' standard format is used only when it does not.
            bUseStandardFormat = Not UserGetFormattedValue("FinishDate", strFinishDate)
            If bUseStandardFormat Then
                ' A null date leaves the result as "", so the bound text is blank rather than
                ' Nothing.
                If FinishDate.HasValue Then
                    ' The standard format gives a two-digit day, an abbreviated month name from
                    ' the current UI culture and a two-digit year, separated by hyphens.
                    strFinishDate = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
                End If
            End If
            Return strFinishDate
        End Get
    End Property

	<VSEditor("tblAuditionApplicant", "FinishDate")> _
    Public Property FinishDate As Date?
        Set(value As Date?)
            Dim FinishDateOld As Date? = ItemModel.FinishDate 
            ' In a single-line If, every statement after Then, including the one after the colon,
            ' is conditional. Both the date and its formatted text are therefore re-announced only
            ' when the date really changed.
            If ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate") Then RaisePropertyChanged("FinishDate"):  RaisePropertyChanged("FinishDate_Formatted")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("FinishDate", FinishDateOld, True)
        End Set
        Get
            If Bootstrapper.isDesignMode Then
                ' Design-mode placeholder, parsed with CDate so the designer shows a populated
                ' date.
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    ' A stored null stays Nothing, which the _Formatted, _IsChecked and _Visible
                    ' companions all treat as no date.
                    If ItemModel.FinishDate.HasValue Then Return ItemModel.FinishDate Else Return Nothing
                ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of Date?)("FinishDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

	ReadOnly Property FinishDate_Label As String
		Get
			Dim strName As String = ""
			If Not Me.UserGetLabelDsc("FinishDate", strName) Then strName = EnsembleViewModel.GetTextString("FinishDate","Finish Date")
			Return strName
		End Get
	End Property

    Property FinishDate_IsChecked As Boolean
		Get
			' Checked exactly when a finish date is set.
			Return FinishDate.HasValue
		End Get
		Set(value As Boolean)
            Dim existing As Boolean = FinishDate.HasValue
			If Not value Then
				FinishDate = Nothing
			Else
				' Checking stores today's date with the time cut off by .Date. Setting True again
				' while already checked overwrites any earlier date with today.
				FinishDate = DateTime.Now.Date
			End If
			RaisePropertyChanged("FinishDate_IsChecked")
            RaisePropertyChanged("FinishDate_Visible")
            ' Reports the previous checked state, not the previous date. The date change itself is
            ' already reported by the FinishDate setter.
            PropertyModified("FinishDate_IsChecked", existing, True)
        End Set
    End Property

	ReadOnly Property FinishDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FinishDate")
				Case CheckVisibilityEnum.Hidden: Return False
				Case CheckVisibilityEnum.Shown: Return True
				Case CheckVisibilityEnum.Default
					If ViewMode = ViewModeEnum.View Then
						Return FinishDate.HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property FinishDate_ToolTip As String
		Get
			Dim sToolTip As String
			sToolTip = UserDefinedToolTip("FinishDate")
			If sToolTip = "" Then sToolTip = "Enter FinishDate"
			Return sToolTip
		End Get
	End Property

    ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim strChangeRequestDate As String = ""
            Dim bUseStandardFormat As Boolean = True
            ' As with FinishDate_Formatted, a user-supplied format wins, and otherwise a null date
            ' gives "".
            bUseStandardFormat = Not UserGetFormattedValue("ChangeRequestDate", strChangeRequestDate)
            If bUseStandardFormat Then
                If ChangeRequestDate.HasValue Then
                    strChangeRequestDate = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
            Return strChangeRequestDate
        End Get
    End Property

	<VSEditor("tblAuditionApplicant", "ChangeRequestDate")> _
    Public Property ChangeRequestDate As Date?
        Set(value As Date?)
            Dim ChangeRequestDateOld As Date? = ItemModel.ChangeRequestDate 
            ' Both notifications sit inside the single-line If, so the formatted text refreshes
            ' only on a real change.
            If ChangePropertyValue(ItemModel.ChangeRequestDate, value, "ChangeRequestDate") Then RaisePropertyChanged("ChangeRequestDate"):  RaisePropertyChanged("ChangeRequestDate_Formatted")
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ChangeRequestDate", ChangeRequestDateOld, True)
        End Set
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ChangeRequestDate.HasValue Then Return ItemModel.ChangeRequestDate Else Return Nothing
                ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of Date?)("ChangeRequestDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

	ReadOnly Property ChangeRequestDate_Label As String
		Get
			Dim strName As String = ""
			If Not Me.UserGetLabelDsc("ChangeRequestDate", strName) Then strName = EnsembleViewModel.GetTextString("ChangeRequestDate","Change Request Date")
			Return strName
		End Get
	End Property

    Property ChangeRequestDate_IsChecked As Boolean
		Get
			Return ChangeRequestDate.HasValue
		End Get
		Set(value As Boolean)
            Dim existing As Boolean = ChangeRequestDate.HasValue
			If Not value Then
				ChangeRequestDate = Nothing
			Else
				' Checking sets the request date to today at midnight, replacing any existing
				' value. Unchecking clears it.
				ChangeRequestDate = DateTime.Now.Date
			End If
			RaisePropertyChanged("ChangeRequestDate_IsChecked")
            RaisePropertyChanged("ChangeRequestDate_Visible")
            PropertyModified("ChangeRequestDate_IsChecked", existing, True)
        End Set
    End Property

	ReadOnly Property ChangeRequestDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ChangeRequestDate")
				Case CheckVisibilityEnum.Hidden: Return False
				Case CheckVisibilityEnum.Shown: Return True
				Case CheckVisibilityEnum.Default
					If ViewMode = ViewModeEnum.View Then
						Return ChangeRequestDate.HasValue
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property ChangeRequestDate_ToolTip As String
		Get
			Dim sToolTip As String
			sToolTip = UserDefinedToolTip("ChangeRequestDate")
			If sToolTip = "" Then sToolTip = "Enter ChangeRequestDate"
			Return sToolTip
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)> _
	Public Property ChangeRequestInfo As String
		Set(value As String)
			' The Nothing guard means the stored change-request text can only be replaced, never
			' set to null, through this property.
			If value IsNot Nothing Then
                Dim ChangeRequestInfoOld As String = ItemModel.ChangeRequestInfo 
                If ChangePropertyValue(ItemModel.ChangeRequestInfo, value, "ChangeRequestInfo") Then RaisePropertyChanged("ChangeRequestInfo")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("ChangeRequestInfo", ChangeRequestInfoOld, True)
			End If
		End Set
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ChangeRequestInfo
                ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of String)("ChangeRequestInfo")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

	ReadOnly Property ChangeRequestInfo_Label As String
		Get
			Dim strName As String = ""
			If Not Me.UserGetLabelDsc("ChangeRequestInfo", strName) Then strName = EnsembleViewModel.GetTextString("ChangeRequestInfo","Change Request Info")
			Return strName
		End Get
	End Property

	ReadOnly Property ChangeRequestInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ChangeRequestInfo")
				Case CheckVisibilityEnum.Hidden: Return False
				Case CheckVisibilityEnum.Shown: Return True
				Case CheckVisibilityEnum.Default
					If ViewMode = ViewModeEnum.View Then
						' Hidden in View mode when the text is null or empty.
						If ChangeRequestInfo = ""  Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property ChangeRequestInfo_ToolTip As String
		Get
			Dim sToolTip As String
			sToolTip = UserDefinedToolTip("ChangeRequestInfo")
			If sToolTip = "" Then sToolTip = "Enter ChangeRequestInfo"
			Return sToolTip
		End Get
	End Property

	<VSEditor("tblAuditionApplicant", "Tags", MaxLength:=4000)> _
	Public Property Tags As String
		Set(value As String)
			' A Nothing assignment leaves the stored tags untouched and flags nothing.
			If value IsNot Nothing Then
                Dim TagsOld As String = ItemModel.Tags 
                If ChangePropertyValue(ItemModel.Tags, value, "Tags") Then RaisePropertyChanged("Tags")
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Tags", TagsOld, True)
			End If
		End Set
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Tags Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.Tags
                ElseIf LKAuditionApplicantViewModel IsNot Nothing Then
                    Return LKAuditionApplicantViewModel.GetValue(Of String)("Tags")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

	ReadOnly Property Tags_Label As String
		Get
			Dim strName As String = ""
			If Not Me.UserGetLabelDsc("Tags", strName) Then strName = EnsembleViewModel.GetTextString("Tags","Tags")
			Return strName
		End Get
	End Property

	ReadOnly Property Tags_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Tags")
				Case CheckVisibilityEnum.Hidden: Return False
				Case CheckVisibilityEnum.Shown: Return True
				Case CheckVisibilityEnum.Default
					If ViewMode = ViewModeEnum.View Then
						' Tags are hidden in View mode when the value is null or empty.
						If Tags = ""  Then Return False Else Return True
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	ReadOnly Property Tags_ToolTip As String
		Get
			Dim sToolTip As String
			sToolTip = UserDefinedToolTip("Tags")
			If sToolTip = "" Then sToolTip = "Enter Tags"
			Return sToolTip
		End Get
	End Property

    ''' <summary>
    ''' Child view models for the applicant's items. It is created in ViewModelInitialisation and
    ''' filled from ItemModel by LoadLinkedTables.
    ''' </summary>
    Public Property AuditionApplicantItemViewModelCollection As AuditionApplicantItemViewModelCollection

    Public Property CurrentAuditionApplicantItemViewModel As AuditionApplicantItemViewModel
        Get
            Return m_CurrentAuditionApplicantItemViewModel
        End Get
        Set(value As AuditionApplicantItemViewModel)
            ' An empty name is passed to ChangePropertyValue, and the notification is raised here
            ' only when the selection actually changes.
            If ChangePropertyValue(m_CurrentAuditionApplicantItemViewModel, value, "") Then RaisePropertyChanged("CurrentAuditionApplicantItemViewModel")
        End Set
    End Property

    Public ReadOnly Property FormWidth As Integer
        Get
            ' A positive user-defined width wins, and zero or less falls back to 800.
            ' UserGetFormWidth is evaluated twice when it is positive.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
        End Get
    End Property

    Public ReadOnly Property FormHeight As Integer
        Get
            ' A positive user-defined height wins, and zero or less falls back to 1220.
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 1220
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKAuditionApplicantViewModel)

    Public ReadOnly Property LKAuditionApplicantViewModel As LKAuditionApplicantViewModel
        Get
            ' Typed view of the lookup view model that InitLookupViewModel stores. If LKViewModel
            ' is Nothing this yields Nothing, which is why the value getters test it before use.
            Return CType(LKViewModel, LKAuditionApplicantViewModel)
        End Get
    End Property

    ''' <summary>
    ''' ParentCollection and Attached are set before initialisation because ViewModelInitialisation
    ''' reads ParentCollection.ParentRecordCardViewModel. A Nothing parent therefore fails there.
    ''' </summary>
    Public Sub New(ParentCollection As AuditionApplicantViewModelCollection, Attach As Boolean)
        Me.ParentCollection = ParentCollection
        Me.Attached = Attach
        ' Only attached instances register themselves in the parent's vmList. A detached instance
        ' still keeps its parent reference.
        If Attach Then Me.ParentCollection.vmList.Add(Me)
        ViewModelInitialisation()
    End Sub

    Private Sub ViewModelInitialisation()
        SelectedTabIndex = 0
        ItemTypeDsc = "AuditionApplicants"
        ' The menu toolbar is skipped in design mode, where there is no running application behind
        ' it.
        If Not Bootstrapper.isDesignMode Then DefineMenuToolBar()
        ' The child collection is given this instance as its owner. Its vmList changes are routed
        ' to LinkedTable_CollectionChanged, so adding or removing items notifies this view model.
        AuditionApplicantItemViewModelCollection = New AuditionApplicantItemViewModelCollection(ParentCollection.ParentRecordCardViewModel, ParentContainerViewModel, Me, True)
        AddHandler AuditionApplicantItemViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub

    Protected Overrides Sub LoadLinkedTables()
        ' Guarded only on the collection, so ItemModel must already be set. The child list is
        ' built from the item models ItemModel holds.
        If AuditionApplicantItemViewModelCollection IsNot Nothing Then AuditionApplicantItemViewModelCollection.LoadDependantList(ItemModel.AuditionApplicantItemModels)
    End Sub

    ''' <summary>
    ''' Creates the model first on ItemModel, then wraps it in a view model through the child
    ''' collection, so the two stay paired. The applicant is marked modified and the new child view
    ''' model is returned for selection or editing.
    ''' </summary>
    Public Function AddAuditionApplicantItem() As AuditionApplicantItemViewModel
        Dim newItemModel As AuditionApplicantItemModel = ItemModel.AddAuditionApplicantItem()
        Dim newItemViewModel As AuditionApplicantItemViewModel = AuditionApplicantItemViewModelCollection.Add(newItemModel)
        Modified = True
        Return newItemViewModel
    End Function

    Protected Overrides Sub InitLookupViewModel()
        ' A fresh lookup view model with an empty lookup model becomes LKViewModel. The value
        ' getters read from it only when ItemModel is Nothing.
        Dim lookupViewModel As New LKAuditionApplicantViewModel
        lookupViewModel.LKAuditionApplicantModel = New LKAuditionApplicantModel
        LKViewModel = lookupViewModel
    End Sub

    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            ' When a parent collection exists, its shared list is returned and m_AuditionLK is
            ' ignored. Values assigned through the setter are only read back when ParentCollection
            ' is Nothing.
            If ParentCollection IsNot Nothing Then Return ParentCollection.AuditionLK Else Return m_AuditionLK
        End Get
        Set(value As List(Of LKAuditionViewModel))
            ' The setter always writes the local field and notifies only when that field changed,
            ' even though the getter may be serving the parent's list.
            If ChangePropertyValue(m_AuditionLK, value, "") Then RaisePropertyChanged("AuditionLK")
        End Set
    End Property

End Class
#Enable Warning IDE0053 ' Use expression body for lambda expressions
