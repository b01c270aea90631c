' Exposes the lookup side of an assignment record: the lists of selectable teachers and workflow
' items, plus three resolver properties that turn the VisionPeriod, VisionWorkflow and TeacherID
' key values into matching lookup records. Each resolver reads from the lists on the parent
' collection when the record belongs to one, and from the record's own lists otherwise. It caches
' the record it found in a private field and searches again whenever the key no longer matches.
' Every flattened field property (description, dates, focus, archive flag, teacher details) calls
' its resolver on each read, so it always reflects the current key. Label, formatted-text and
' visibility properties first ask the User* hooks and use their built-in defaults only when a hook
' declines.
Option Strict Off
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Lookups "

    ''' <summary>
    ''' Builds the teacher choices offered for selection. A non-null result from GetAvailableLK wins
    ''' outright. Otherwise it falls back to the full TeacherLK list with archived entries removed,
    ''' and returns Nothing when neither source exists. Each read builds a new List, so edits to the
    ''' returned list do not flow back to either source.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            ' GetAvailableLK is asked first, so whatever it supplies replaces the archive
            ' filtering below rather than being combined with it.
            Dim lk As IEnumerable(Of LKTeacherViewModel) = GetAvailableLK(Of LKTeacherViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            ElseIf Me.TeacherLK IsNot Nothing Then
                ' Only entries whose Archive flag is False pass. For example, a list of four
                ' teachers with one archived yields three choices.
                Return Me.TeacherLK.Where(Function(x) Not x.Archive).ToList
            End If
            Return Nothing
        End Get
    End Property

#Region " Child Collections Lookups "

    ''' <summary>
    ''' While the record sits in a parent collection, the getter returns the collection's shared
    ''' list and ignores the private field. A value assigned through the setter is therefore only
    ''' seen by this getter when ParentCollection is Nothing.
    ''' </summary>
    Public Property VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            If Me.ParentCollection IsNot Nothing Then
                Return Me.ParentCollection.VisionWorkflowItemLK
            End If
            Return m_VisionWorkflowItemLK
        End Get
        Set(value As List(Of LKVisionWorkflowItemViewModel))
            ' The notification for "VisionWorkflowItem" is raised only when ChangePropertyValue
            ' reports that the stored reference actually changed. Assigning the same list again
            ' therefore raises nothing.
            If ChangePropertyValue(Of List(Of LKVisionWorkflowItemViewModel))(m_VisionWorkflowItemLK, value, "") Then
                RaisePropertyChanged("VisionWorkflowItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same precedence as AvailableTeacherLK. A GetAvailableLK result wins; otherwise the
    ''' non-archived entries of VisionWorkflowItemLK are used, which reads the parent collection's
    ''' list when there is one. Nothing comes back when neither source exists.
    ''' </summary>
    Public ReadOnly Property AvailableVisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            Dim lk As IEnumerable(Of LKVisionWorkflowItemViewModel) = GetAvailableLK(Of LKVisionWorkflowItemViewModel)()
            If lk IsNot Nothing Then
                Return lk.ToList
            ElseIf Me.VisionWorkflowItemLK IsNot Nothing Then
                Return Me.VisionWorkflowItemLK.Where(Function(x) Not x.Archive).ToList
            End If
            Return Nothing
        End Get
    End Property

#End Region

#End Region

#Region " Parent LookUps "

    '''<summary>Gets lookup record for table [tblVisionPeriod].</summary>
    Public Property VisionPeriod_VisionPeriodLK As LKVisionPeriodViewModel
        Get
            ' A collection owned by a card whose runtime type is exactly VisionPeriodViewModel
            ' returns that card's own record straight away. GetType Is compares exact types, so a
            ' subclass of the card does not take this path. Neither the cache nor the VisionPeriod
            ' key is consulted here.
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
               Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionPeriodViewModel) Then
                Return CType(Me.ParentCollection.ParentRecordCardViewModel, VisionPeriodViewModel).LKVisionPeriodViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VisionPeriodLK Is Nothing Then
                ' With a parent collection present, only its list is searched. A missing list
                ' there yields Nothing even if this record holds its own list.
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.VisionPeriodLK Is Nothing Then
                Return Nothing
            End If
            ' The cached record is reused only while its ID still equals VisionPeriod. For
            ' example, if the cache holds ID 5 and VisionPeriod has changed to 7, the cache is
            ' dropped and the list is scanned for ID 7.
            If Me.m_VisionPeriod_VisionPeriodLK Is Nothing OrElse Me.m_VisionPeriod_VisionPeriodLK.ID <> Me.VisionPeriod Then
                ' The cache is cleared before scanning, so a key with no matching entry leaves
                ' Nothing here and the getter returns Nothing.
                Me.m_VisionPeriod_VisionPeriodLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    ' This is a linear scan that stops at the first entry with the matching ID. If
                    ' IDs repeat in the list, later duplicates are never chosen.
                    For Each x As LKVisionPeriodViewModel In Me.ParentCollection.VisionPeriodLK
                        If x.ID = Me.VisionPeriod Then
                            m_VisionPeriod_VisionPeriodLK = x
                            Exit For
                        End If
                    Next
                Else
                    ' Reached only when there is no parent collection. The earlier checks have
                    ' already returned Nothing if VisionPeriodLK is Nothing, so this loop never
                    ' runs over a null list.
                    For Each x As LKVisionPeriodViewModel In Me.VisionPeriodLK
                        If x.ID = Me.VisionPeriod Then
                            Me.m_VisionPeriod_VisionPeriodLK = x
                            Exit For
                        End If
                    Next
                End If
            End If
            Return Me.m_VisionPeriod_VisionPeriodLK
        End Get
        Set(value As LKVisionPeriodViewModel)
            ' The given record is cached as is, even Nothing. Because the getter re-resolves from
            ' VisionPeriod whenever the cache is Nothing, assigning Nothing does not clear the
            ' key. The next read finds the same period again.
            Me.m_VisionPeriod_VisionPeriodLK = value
            ' The key is copied and the record is flagged modified only for a non-null record
            ' whose ID differs from the current key. Re-selecting the same period leaves the
            ' modified state untouched.
            If Me.m_VisionPeriod_VisionPeriodLK IsNot Nothing AndAlso
               Me.VisionPeriod <> Me.m_VisionPeriod_VisionPeriodLK.ID Then
                Me.VisionPeriod = Me.m_VisionPeriod_VisionPeriodLK.ID
                ' An attached record reports its change through the owning collection's Modified
                ' flag rather than its own.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

#Region " DisplayName LookUps "

    ''' <summary>
    ''' DisplayName: DisplayName lookup for table [tblVisionPeriod].
    ''' </summary>
    Public ReadOnly Property VisionPeriod_DisplayName As String
        Get
            ' In design mode a placeholder string is returned, so the resolver and its lists are
            ' never touched.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' The resolver runs on every read. A change to VisionPeriod is therefore picked up by
            ' the next read of this property without any separate refresh.
            Dim lk As LKVisionPeriodViewModel = Me.VisionPeriod_VisionPeriodLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName
        End Get
    End Property

#End Region

#Region " VisionPeriodDsc LookUps "

    ''' <summary>
    ''' VisionPeriodDsc: String VisionPeriodDsc lookup for table [tblVisionPeriod].
    ''' </summary>
    <VSEditor("tblVisionPeriod", "VisionPeriodDsc", MaxLength:=100)>
    Public ReadOnly Property VisionPeriod_VisionPeriodDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VisionPeriodDsc Value)"
            End If
            Dim lk As LKVisionPeriodViewModel = Me.VisionPeriod_VisionPeriodLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.VisionPeriodDsc
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_VisionPeriodDsc_Label As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc gets the first chance to supply the caption through lbl. The
            ' localised text lookup below runs only when that hook returns False.
            If Not Me.UserGetLabelDsc("VisionPeriod_VisionPeriodDsc", lbl) Then
                ' GetTextString is given a text key and an English fallback caption, here "Vision
                ' Period".
                lbl = EnsembleViewModel.GetTextString("VisionPeriodDsc", "Vision Period")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_VisionPeriodDsc_Visible As Boolean
        Get
            ' The hook decides first. Hide and Show are final; Default applies the rule for the
            ' current view mode.
            Select Case Me.UserCodeCheckVisibility("VisionPeriod_VisionPeriodDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' In Display mode an empty description hides the field. VB's = treats
                        ' Nothing and "" as equal, so a missing lookup record hides it as well. In
                        ' any other view mode the field stays visible.
                        If Me.VisionPeriod_VisionPeriodDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            ' Any value the hook returns other than the three handled ones hides the field.
            Return False
        End Get
    End Property

#End Region

#Region " FromDate LookUps "

    ''' <summary>
    ''' FromDate: DateTime FromDate lookup for table [tblVisionPeriod].
    ''' </summary>
    <VSEditor("tblVisionPeriod", "FromDate")>
    Public ReadOnly Property VisionPeriod_FromDate As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time placeholder date is parsed by CDate using the current culture.
                Return CDate("01-Jan-2000")
            End If
            Dim lk As LKVisionPeriodViewModel = Me.VisionPeriod_VisionPeriodLK
            If lk Is Nothing Then
                ' Returning Nothing from a DateTime property gives DateTime.MinValue, not a null.
                Return Nothing
            End If
            Return lk.FromDate
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_FromDate_Formatted As String
        Get
            Dim formatted As String = ""
            ' A user hook may supply the text. Otherwise the date is shown as two-digit day,
            ' abbreviated month name in the current UI culture, and two-digit year. There is no
            ' null guard, so a missing period formats DateTime.MinValue.
            If Not Me.UserGetFormattedValue("VisionPeriod_FromDate", formatted) Then
                formatted = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.VisionPeriod_FromDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_FromDate_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("VisionPeriod_FromDate", lbl) Then
                lbl = EnsembleViewModel.GetTextString("FromDate", "From Date")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_FromDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionPeriod_FromDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Comparing a DateTime with Nothing tests for DateTime.MinValue. A missing
                        ' period, which yields MinValue above, is therefore hidden in Display
                        ' mode.
                        If Me.VisionPeriod_FromDate = Nothing Then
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

#End Region

#Region " ToDate LookUps "

    ''' <summary>
    ''' ToDate: DateTime ToDate lookup for table [tblVisionPeriod].
    ''' </summary>
    <VSEditor("tblVisionPeriod", "ToDate")>
    Public ReadOnly Property VisionPeriod_ToDate As DateTime
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim lk As LKVisionPeriodViewModel = Me.VisionPeriod_VisionPeriodLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.ToDate
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not Me.UserGetFormattedValue("VisionPeriod_ToDate", formatted) Then
                ' Formatted the same way as the start date, with the same short pattern and the
                ' same MinValue outcome when no period resolves.
                formatted = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.VisionPeriod_ToDate)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToDate_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("VisionPeriod_ToDate", lbl) Then
                lbl = EnsembleViewModel.GetTextString("ToDate", "To Date")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_ToDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionPeriod_ToDate")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' As with the start date, DateTime.MinValue (no period found) hides the
                        ' field in Display mode.
                        If Me.VisionPeriod_ToDate = Nothing Then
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

#End Region

#Region " Focus LookUps "

    ''' <summary>
    ''' Focus: String Focus lookup for table [tblVisionPeriod].
    ''' </summary>
    <VSEditor("tblVisionPeriod", "Focus", MaxLength:=255)>
    Public ReadOnly Property VisionPeriod_Focus As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Focus Value)"
            End If
            Dim lk As LKVisionPeriodViewModel = Me.VisionPeriod_VisionPeriodLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.Focus
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Focus_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("VisionPeriod_Focus", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Focus", "Focus")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Focus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionPeriod_Focus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' An empty or missing focus text hides the field in Display mode; other
                        ' modes always show it.
                        If Me.VisionPeriod_Focus = "" Then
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

#End Region

#Region " Archive LookUps "

    ''' <summary>
    ''' Archive: Boolean Archive lookup for table [tblVisionPeriod].
    ''' </summary>
    <VSEditor("tblVisionPeriod", "Archive")>
    Public ReadOnly Property VisionPeriod_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKVisionPeriodViewModel = Me.VisionPeriod_VisionPeriodLK
            If lk Is Nothing Then
                ' Nothing converts to False for a Boolean result, so a missing period reads as not
                ' archived.
                Return Nothing
            End If
            Return lk.Archive
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("VisionPeriod_Archive", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VisionPeriod_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionPeriod_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Both branches of the Default case return True, so under Default the
                        ' archive flag is shown in every view mode. Only the hook can hide it.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    '''<summary>Gets lookup record for table [tblVisionWorkflow].</summary>
    Public Property VisionWorkflow_VisionWorkflowLK As LKVisionWorkflowViewModel
        Get
            ' Resolves the workflow record the same way as the period resolver, keyed on
            ' VisionWorkflow. A card of exactly type VisionWorkflowViewModel supplies its own
            ' record without any ID comparison.
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
               Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VisionWorkflowViewModel) Then
                Return CType(Me.ParentCollection.ParentRecordCardViewModel, VisionWorkflowViewModel).LKVisionWorkflowViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VisionWorkflowLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.VisionWorkflowLK Is Nothing Then
                Return Nothing
            End If
            ' The cached workflow record is kept only while its ID equals VisionWorkflow.
            ' Otherwise the cache is cleared and the first entry with that ID is taken from the
            ' parent collection's list, or from the local list when there is no parent.
            If Me.m_VisionWorkflow_VisionWorkflowLK Is Nothing OrElse Me.m_VisionWorkflow_VisionWorkflowLK.ID <> Me.VisionWorkflow Then
                Me.m_VisionWorkflow_VisionWorkflowLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    For Each x As LKVisionWorkflowViewModel In Me.ParentCollection.VisionWorkflowLK
                        If x.ID = Me.VisionWorkflow Then
                            m_VisionWorkflow_VisionWorkflowLK = x
                            Exit For
                        End If
                    Next
                Else
                    For Each x As LKVisionWorkflowViewModel In Me.VisionWorkflowLK
                        If x.ID = Me.VisionWorkflow Then
                            Me.m_VisionWorkflow_VisionWorkflowLK = x
                            Exit For
                        End If
                    Next
                End If
            End If
            Return Me.m_VisionWorkflow_VisionWorkflowLK
        End Get
        Set(value As LKVisionWorkflowViewModel)
            ' Mirrors the period setter. The record is cached unconditionally, while the key is
            ' updated and the modified flag raised only for a non-null record with a different ID.
            Me.m_VisionWorkflow_VisionWorkflowLK = value
            If Me.m_VisionWorkflow_VisionWorkflowLK IsNot Nothing AndAlso
               Me.VisionWorkflow <> Me.m_VisionWorkflow_VisionWorkflowLK.ID Then
                Me.VisionWorkflow = Me.m_VisionWorkflow_VisionWorkflowLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

#Region " DisplayName LookUps "

    ''' <summary>
    ''' DisplayName: DisplayName lookup for table [tblVisionWorkflow].
    ''' </summary>
    Public ReadOnly Property VisionWorkflow_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' Every read goes through the workflow resolver, so a changed VisionWorkflow key is
            ' reflected here immediately.
            Dim lk As LKVisionWorkflowViewModel = Me.VisionWorkflow_VisionWorkflowLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName
        End Get
    End Property

#End Region

#Region " VisionWorkflowDsc LookUps "

    ''' <summary>
    ''' VisionWorkflowDsc: String VisionWorkflowDsc lookup for table [tblVisionWorkflow].
    ''' </summary>
    <VSEditor("tblVisionWorkflow", "VisionWorkflowDsc", MaxLength:=100)>
    Public ReadOnly Property VisionWorkflow_VisionWorkflowDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VisionWorkflowDsc Value)"
            End If
            Dim lk As LKVisionWorkflowViewModel = Me.VisionWorkflow_VisionWorkflowLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.VisionWorkflowDsc
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_VisionWorkflowDsc_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("VisionWorkflow_VisionWorkflowDsc", lbl) Then
                lbl = EnsembleViewModel.GetTextString("VisionWorkflowDsc", "Vision Workflow")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_VisionWorkflowDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionWorkflow_VisionWorkflowDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' In Display mode a blank or missing workflow description hides the field,
                        ' since Nothing equals "" under VB string comparison.
                        If Me.VisionWorkflow_VisionWorkflowDsc = "" Then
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

#End Region

#Region " Archive LookUps "

    ''' <summary>
    ''' Archive: Boolean Archive lookup for table [tblVisionWorkflow].
    ''' </summary>
    <VSEditor("tblVisionWorkflow", "Archive")>
    Public ReadOnly Property VisionWorkflow_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKVisionWorkflowViewModel = Me.VisionWorkflow_VisionWorkflowLK
            If lk Is Nothing Then
                ' Nothing becomes False here, so an unresolved workflow reads as not archived.
                Return Nothing
            End If
            Return lk.Archive
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_Archive_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("VisionWorkflow_Archive", lbl) Then
                lbl = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property VisionWorkflow_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VisionWorkflow_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' As with the period archive flag, the Default case shows the field in
                        ' every view mode.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

    '''<summary>Gets lookup record for table [tblTeacher].</summary>
    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            ' This resolves the same way as the period lookup, keyed on TeacherID. A collection
            ' owned by a TeacherViewModel card supplies that card's record directly when its ID
            ' equals TeacherID.
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso
               Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TeacherViewModel) AndAlso
               CType(Me.ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel IsNot Nothing AndAlso
               CType(Me.ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel.ID = Me.TeacherID Then
                Return CType(Me.ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.TeacherLK Is Nothing Then
                ' Reached when the owning card is not a teacher card, or its record is missing or
                ' has a different ID. The parent collection's TeacherLK must then exist, or the
                ' result is Nothing.
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.TeacherLK Is Nothing Then
                Return Nothing
            End If
            ' Same cache rule as the other resolvers. For example, a cached teacher with ID 12 is
            ' discarded once TeacherID becomes 15, and the list is scanned for 15.
            If Me.m_TeacherID_TeacherLK Is Nothing OrElse Me.m_TeacherID_TeacherLK.ID <> Me.TeacherID Then
                Me.m_TeacherID_TeacherLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    For Each x As LKTeacherViewModel In Me.ParentCollection.TeacherLK
                        If x.ID = Me.TeacherID Then
                            m_TeacherID_TeacherLK = x
                            Exit For
                        End If
                    Next
                Else
                    For Each x As LKTeacherViewModel In Me.TeacherLK
                        If x.ID = Me.TeacherID Then
                            Me.m_TeacherID_TeacherLK = x
                            Exit For
                        End If
                    Next
                End If
            End If
            Return Me.m_TeacherID_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Choosing a teacher record copies its ID into TeacherID and marks the record, or its
            ' collection when attached, as modified. This happens only when the ID actually
            ' changes.
            Me.m_TeacherID_TeacherLK = value
            If Me.m_TeacherID_TeacherLK IsNot Nothing AndAlso
               Me.TeacherID <> Me.m_TeacherID_TeacherLK.ID Then
                Me.TeacherID = Me.m_TeacherID_TeacherLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

#Region " DisplayName LookUps "

    ''' <summary>
    ''' DisplayName: DisplayName lookup for table [tblTeacher].
    ''' </summary>
    Public ReadOnly Property TeacherID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            End If
            ' An unresolved teacher gives a null display name rather than an empty string.
            Dim lk As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DisplayName
        End Get
    End Property

#End Region

#Region " LastName LookUps "

    ''' <summary>
    ''' LastName: String LastName lookup for table [tblContact].
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            Dim lk As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If lk Is Nothing Then
                Return Nothing
            End If
            ' The surname comes straight from the resolved teacher record; there is no trimming or
            ' formatting here.
            Return lk.LastName
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_LastName", lbl) Then
                lbl = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_LastName")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Under Default, Display mode hides a blank or missing surname and every
                        ' other mode shows it.
                        If Me.TeacherID_LastName = "" Then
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

#End Region

#Region " DateStarted LookUps "

    ''' <summary>
    ''' DateStarted: DateTime DateStarted lookup for table [tblTeacher].
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As DateTime?
        Get
            If Bootstrapper.isDesignMode Then
                ' DateStarted is nullable, so the design-time placeholder is converted into a
                ' Date? holding a value.
                Return CDate("01-Jan-2000")
            End If
            Dim lk As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If lk Is Nothing Then
                ' For a Date? result, Nothing means no value rather than DateTime.MinValue. A
                ' missing teacher is therefore distinguishable from a real date.
                Return Nothing
            End If
            Return lk.DateStarted
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim formatted As String = ""
            If Not Me.UserGetFormattedValue("TeacherID_DateStarted", formatted) Then
                ' The date is formatted only when it has a value; otherwise the text stays "". A
                ' missing teacher or an empty start date both show as blank.
                If Me.TeacherID_DateStarted.HasValue Then
                    formatted = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateStarted)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_DateStarted", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DateStarted")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Is Nothing on a Date? tests for no value. In Display mode the field is
                        ' hidden when the teacher or its start date is missing.
                        If Me.TeacherID_DateStarted Is Nothing Then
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

#End Region

#Region " DateFinished LookUps "

    ''' <summary>
    ''' DateFinished: DateTime DateFinished lookup for table [tblTeacher].
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As DateTime?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim lk As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If lk Is Nothing Then
                Return Nothing
            End If
            Return lk.DateFinished
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim formatted As String = ""
            If Not Me.UserGetFormattedValue("TeacherID_DateFinished", formatted) Then
                If Me.TeacherID_DateFinished.HasValue Then
                    ' Uses the same short day-month-year pattern as the start date and stays blank
                    ' when there is no value.
                    formatted = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TeacherID_DateFinished)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_DateFinished", lbl) Then
                lbl = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_DateFinished")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Hidden in Display mode when there is no finish date, or no teacher at
                        ' all.
                        If Me.TeacherID_DateFinished Is Nothing Then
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

#End Region

#Region " PayReference LookUps "

    ''' <summary>
    ''' PayReference: String PayReference lookup for table [tblTeacher].
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PayReference Value)"
            End If
            Dim lk As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If lk Is Nothing Then
                Return Nothing
            End If
            ' The pay reference is passed through unchanged from the teacher record.
            Return lk.PayReference
        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_PayReference", lbl) Then
                lbl = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_PayReference")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' A blank or missing pay reference hides the field in Display mode.
                        If Me.TeacherID_PayReference = "" Then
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

#End Region

#Region " ContractBasis LookUps "

    ''' <summary>
    ''' ContractBasis: Enumerated ContractBasis lookup for table [tblTeacher].
    ''' </summary>
    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property TeacherID_ContractBasis As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time placeholder is 0, which the formatter below shows as "Claims".
                Return 0
            End If
            Dim lk As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If lk Is Nothing Then
                ' Nothing converts to 0 for an Integer result, so a missing teacher reads the same
                ' as ContractBasis 0.
                Return Nothing
            End If
            Return lk.ContractBasis
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Formatted As String
        Get
            Dim formatted As String = ""
            If Not Me.UserGetFormattedValue("TeacherID_ContractBasis", formatted) Then
                ' Maps the stored number to text when no user hook supplies it. For example, 1
                ' gives "Contract" and 2 gives "Sub Contract".
                Select Case Me.TeacherID_ContractBasis
                    Case 0
                        formatted = "Claims"
                    Case 1
                        formatted = "Contract"
                    Case 2
                        formatted = "Sub Contract"
                    Case Else
                        ' Numbers outside 0 to 2 show as blank text.
                        formatted = ""
                End Select
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Label As String
        Get
            Dim lbl As String = ""
            If Not Me.UserGetLabelDsc("TeacherID_ContractBasis", lbl) Then
                lbl = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TeacherID_ContractBasis")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' In Display mode a value of 0 hides the field. That covers both a teacher
                        ' whose basis is "Claims" and a missing teacher, since each yields 0.
                        If Me.TeacherID_ContractBasis = 0 Then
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

#End Region

#Region " QualifiedTeacher LookUps "

    ''' <summary>
    ''' QualifiedTeacher: Boolean QualifiedTeacher lookup for table [tblTeacher].
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            End If
            Dim lk As LKTeacherViewModel = Me.TeacherID_TeacherLK
            If lk Is Nothing Then
                ' Nothing converts to False, so a missing teacher reads as not qualified.
                Return Nothing
            End If
            Return lk.QualifiedTeacher
        End Get
    End Property

#End Region

#End Region

End Class
