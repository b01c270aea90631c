' Adds read-only pass-through columns to a diary list row, taken from its venue room, task result
' and activity plan year records, with a caption and a visibility rule for each column. The two
' writable lookup properties turn the row's foreign keys VenueRoom and TaskResult into lookup view
' models. They prefer the parent record card when it is exactly the matching type; otherwise they
' scan the parent collection's list or the row's own list, and cache the match in a backing field.
' Every value property reads through VenueRoom_VenueRoomLK, TaskResult_TaskResultLK or
' ActivityPlanYear_ActivityPlanYearLK. When no record resolves, it yields Nothing, False, zero or
' Guid.Empty, and in design mode it returns fixed placeholders. Label properties ask a user hook
' first and then fall back to the shared text lookup, and visibility properties share one switch
' over a user hook and the list view mode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class DiaryViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Parent View Models"

#Region "VenueRoom_VenueRoomLK"

    ''' <summary>
    ''' Resolves the venue room lookup record for this row's VenueRoom key, and every VenueRoom_*
    ''' value property below reads through it. The getter can write m_VenueRoom_VenueRoomLK, so
    ''' reading this property may replace a cached record that no longer matches the key.
    ''' </summary>
    Public Property VenueRoom_VenueRoomLK As LKVenueRoomViewModel
        Get
            ' An unset key short-circuits everything, so the backing field is neither read nor
            ' cleared while VenueRoom is Nothing.
            If Me.VenueRoom IsNot Nothing Then

                '/ If we have a parent view model then we must ask it to return the object.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(VenueRoomViewModel) Then
                    ' The check uses GetType Is, so it needs the exact type: a subclass of
                    ' VenueRoomViewModel skips this branch and is handled by the list scan
                    ' instead. This branch returns the card's record without comparing its ID to
                    ' VenueRoom and without touching the backing field.
                    Return CType(Me.ParentCollection.ParentRecordCardViewModel, VenueRoomViewModel).LKVenueRoomViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VenueRoomLK Is Nothing Then
                    '/ This is possible when the collection is stale
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.VenueRoomLK Is Nothing Then
                    '/ This is possible when the collection is stale
                    Return Nothing
                End If

                ' The cache is trusted only while its ID still equals the key. For example, if
                ' VenueRoom is changed directly from X to Y, the cached X record fails this test
                ' and the lists are scanned again for Y.
                If Me.m_VenueRoom_VenueRoomLK Is Nothing OrElse Me.m_VenueRoom_VenueRoomLK.ID <> Me.VenueRoom Then
                    ' Clearing before the scan means that a key with no matching entry returns
                    ' Nothing, not the previous record. Because the field then stays Nothing,
                    ' every later read rescans until a match appears.
                    Me.m_VenueRoom_VenueRoomLK = Nothing
                    ' An attached row always searches the collection's shared list and ignores its
                    ' own VenueRoomLK list, even when that list is filled.
                    If Me.ParentCollection IsNot Nothing Then

                        '/ If we have a parent view model then don't look at or disturb our local shadow copy
                        For Each db As LKVenueRoomViewModel In Me.ParentCollection.VenueRoomLK
                            ' The first entry with a matching ID wins, so any later duplicates in
                            ' the list are never returned.
                            If db.ID = Me.VenueRoom Then
                                Me.m_VenueRoom_VenueRoomLK = db
                                Exit For
                            End If
                        Next
                    Else

                        '/ No parent view model so we load and cache our local shadow copy of the lookupview model
                        For Each db As LKVenueRoomViewModel In Me.VenueRoomLK
                            If db.ID = Me.VenueRoom Then
                                Me.m_VenueRoom_VenueRoomLK = db
                                Exit For
                            End If
                        Next
                    End If
                End If

                '/ Now that we know we have a valid reference, return it.
                Return Me.m_VenueRoom_VenueRoomLK
            Else
                '/ Our foreign key is not set, so we must not have a reference, so return nothing.
                Return Nothing
            End If
        End Get
        '/ The name of the assignment variable for the lookupview model: VenueRoom_VenueRoomLK
        '/ The name of the foreign key host variable: VenueRoom
        Set(value As LKVenueRoomViewModel)
            ' The field is stored before any comparison, so assigning Nothing only empties the
            ' cache and leaves VenueRoom unchanged. The next read rescans and can find the same
            ' record again.
            Me.m_VenueRoom_VenueRoomLK = value
            ' AndAlso binds tighter than OrElse, so the test inside the brackets means "key set
            ' and different" or "key unset". Example: with VenueRoom = A, assigning a record with
            ' ID B writes B and flags a change. Assigning one with ID A flags nothing.
            If Me.m_VenueRoom_VenueRoomLK IsNot Nothing AndAlso (Me.VenueRoom IsNot Nothing AndAlso Me.VenueRoom <> Me.m_VenueRoom_VenueRoomLK.ID OrElse Me.VenueRoom Is Nothing) Then
                Me.VenueRoom = Me.m_VenueRoom_VenueRoomLK.ID
                ' An attached row reports the change on its collection; a row that is not attached
                ' marks itself modified.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VenueRoom_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' The null-conditional yields Nothing when no venue room resolves, for example
                ' when the key is unset or the lookup list is stale.
                Return VenueRoom_VenueRoomLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblVenueRoom", "VenueId")>
    Public ReadOnly Property VenueRoom_VenueId As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When no room is found, the Nothing from ?. gives the default Guid value,
                ' because this property's type is not nullable.
                Return If(VenueRoom_VenueRoomLK?.VenueID, Guid.Empty)
            End If
        End Get
    End Property

    ''' <summary>
    ''' When the user label hook returns True, the caption is returned as it stands after the call;
    ''' otherwise the shared text lookup is asked for key "VenueId" with "Venue Id" as its default.
    ''' Every _Label property below follows this same pattern with its own key and default.
    ''' </summary>
    Public ReadOnly Property VenueRoom_VenueId_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("VenueRoom_VenueId", caption) = False Then
                caption = EnsembleViewModel.GetTextString("VenueId", "Venue Id")
            End If

            Return caption
        End Get
    End Property

    ''' <summary>
    ''' Visibility rule used throughout: NoOverride hides the column, Override shows it, and any
    ''' other verdict outside the enum's named cases hides it. CheckViewMode defers to the view
    ''' mode.
    ''' </summary>
    Public ReadOnly Property VenueRoom_VenueId_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("VenueRoom_VenueId")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    ' Under CheckViewMode, list mode returns True here and any other mode drops
                    ' out of the Select to the final Return True, so this column always shows.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            ' Only reached when the verdict is CheckViewMode and the view is not in list mode.
            Return True
        End Get
    End Property

    <VSEditor("tblVenueRoom", "RoomDsc", MaxLength:=30)>
    Public ReadOnly Property VenueRoom_RoomDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(RoomDsc Value)"
            Else
                Return VenueRoom_VenueRoomLK?.RoomDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VenueRoom_RoomDsc_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("VenueRoom_RoomDsc", caption) = False Then
                caption = EnsembleViewModel.GetTextString("RoomDsc", "Room")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property VenueRoom_RoomDsc_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("VenueRoom_RoomDsc")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' The VB = operator treats a Nothing string as equal to "", so a missing
                        ' venue room hides the column in list mode just as an empty description
                        ' does.
                        If Me.VenueRoom_RoomDsc = "" Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "TaskResult_TaskResultLK"

    ''' <summary>
    ''' Works like VenueRoom_VenueRoomLK, but for the TaskResult key: it first checks for an exact
    ''' TaskResultViewModel parent card, then scans the collection's or the row's own TaskResultLK
    ''' list, and caches the result in m_TaskResult_TaskResultLK. The setter changes TaskResult and
    ''' sets the Modified flag only when the assigned record's ID differs from the key or the key is
    ''' unset.
    ''' </summary>
    Public Property TaskResult_TaskResultLK As LKTaskResultViewModel
        Get
            If Me.TaskResult IsNot Nothing Then

                '/ If we have a parent view model then we must ask it to return the object.
                If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TaskResultViewModel) Then
                    ' The card's own lookup record is returned with no ID check and no caching, so
                    ' it wins even if TaskResult names a different record.
                    Return CType(Me.ParentCollection.ParentRecordCardViewModel, TaskResultViewModel).LKTaskResultViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.TaskResultLK Is Nothing Then
                    '/ This is possible when the collection is stale
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.TaskResultLK Is Nothing Then
                    '/ This is possible when the collection is stale
                    Return Nothing
                End If

                ' A stale cache with a different ID is dropped and rescanned. If no list entry
                ' carries the key, the result is Nothing and the next read scans again.
                If Me.m_TaskResult_TaskResultLK Is Nothing OrElse Me.m_TaskResult_TaskResultLK.ID <> Me.TaskResult Then
                    Me.m_TaskResult_TaskResultLK = Nothing
                    If Me.ParentCollection IsNot Nothing Then

                        '/ If we have a parent view model then don't look at or disturb our local shadow copy
                        For Each db As LKTaskResultViewModel In Me.ParentCollection.TaskResultLK
                            If db.ID = Me.TaskResult Then
                                Me.m_TaskResult_TaskResultLK = db
                                Exit For
                            End If
                        Next
                    Else

                        '/ No parent view model so we load and cache our local shadow copy of the lookupview model
                        For Each db As LKTaskResultViewModel In Me.TaskResultLK
                            If db.ID = Me.TaskResult Then
                                Me.m_TaskResult_TaskResultLK = db
                                Exit For
                            End If
                        Next
                    End If
                End If

                '/ Now that we know we have a valid reference, return it.
                Return Me.m_TaskResult_TaskResultLK
            Else
                '/ Our foreign key is not set, so we must not have a reference, so return nothing.
                Return Nothing
            End If
        End Get
        '/ The name of the assignment variable for the lookupview model: TaskResult_TaskResultLK
        '/ The name of the foreign key host variable: TaskResult
        Set(value As LKTaskResultViewModel)
            Me.m_TaskResult_TaskResultLK = value
            ' Same precedence as the VenueRoom setter: write the key only when it is unset or
            ' holds a different ID, so assigning the record already referenced does not set
            ' Modified.
            If Me.m_TaskResult_TaskResultLK IsNot Nothing AndAlso (Me.TaskResult IsNot Nothing AndAlso Me.TaskResult <> Me.m_TaskResult_TaskResultLK.ID OrElse Me.TaskResult Is Nothing) Then
                Me.TaskResult = Me.m_TaskResult_TaskResultLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TaskResult_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no task result resolves, which covers both an unset key and a stale
                ' lookup list.
                Return TaskResult_TaskResultLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblTaskResult", "TaskResultDsc", MaxLength:=30)>
    Public ReadOnly Property TaskResult_TaskResultDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TaskResultDsc Value)"
            Else
                Return TaskResult_TaskResultLK?.TaskResultDsc
            End If
        End Get
    End Property

    Public ReadOnly Property TaskResult_TaskResultDsc_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("TaskResult_TaskResultDsc", caption) = False Then
                caption = EnsembleViewModel.GetTextString("TaskResultDsc", "Task Result")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property TaskResult_TaskResultDsc_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TaskResult_TaskResultDsc")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' In list mode a missing task result hides the column too, because VB
                        ' string equality counts Nothing as "".
                        If Me.TaskResult_TaskResultDsc = "" Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditor("tblTaskResult", "Colour", MaxLength:=20)>
    Public ReadOnly Property TaskResult_Colour As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Colour Value)"
            Else
                Return TaskResult_TaskResultLK?.Colour
            End If
        End Get
    End Property

    Public ReadOnly Property TaskResult_Colour_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("TaskResult_Colour", caption) = False Then
                caption = EnsembleViewModel.GetTextString("Colour", "Colour")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property TaskResult_Colour_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TaskResult_Colour")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' The colour column is hidden in list mode when the colour is empty or the
                        ' task result cannot be resolved.
                        If Me.TaskResult_Colour = "" Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditor("tblTaskResult", "PayTeacher")>
    Public ReadOnly Property TaskResult_PayTeacher As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                ' Returning Nothing from a Boolean property gives False, so the design-time value
                ' is False.
                Return Nothing
            Else
                ' If() swaps a missing lookup for False, so "no task result" and "task result with
                ' PayTeacher off" look the same to callers.
                Return If(TaskResult_TaskResultLK?.PayTeacher, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TaskResult_PayTeacher_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("TaskResult_PayTeacher", caption) = False Then
                caption = EnsembleViewModel.GetTextString("PayTeacher", "Pay Teacher")
            End If

            Return caption
        End Get
    End Property

    ''' <summary>
    ''' There is no value test under CheckViewMode, so the column shows in every mode unless the
    ''' hook returns NoOverride or a verdict the Select does not name.
    ''' </summary>
    Public ReadOnly Property TaskResult_PayTeacher_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TaskResult_PayTeacher")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditor("tblTaskResult", "ChargeCustomer")>
    Public ReadOnly Property TaskResult_ChargeCustomer As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            Else
                ' As with PayTeacher, an unresolved task result reads as False rather than
                ' Nothing.
                Return If(TaskResult_TaskResultLK?.ChargeCustomer, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TaskResult_ChargeCustomer_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("TaskResult_ChargeCustomer", caption) = False Then
                caption = EnsembleViewModel.GetTextString("ChargeCustomer", "Charge Customer")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property TaskResult_ChargeCustomer_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("TaskResult_ChargeCustomer")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    <VSEditor("tblTaskResult", "MakeupRequired")>
    Public ReadOnly Property TaskResult_MakeupRequired As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return Nothing
            Else
                ' False both for an unresolved task result and for one with MakeupRequired off.
                Return If(TaskResult_TaskResultLK?.MakeupRequired, False)
            End If
        End Get
    End Property

#End Region

#End Region

#Region "Join Visible Properties"

    ''' <summary>
    ''' Visibility here depends only on the user hook and the view mode; no value is read, so the
    ''' column shows even when the activity plan year record is missing.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ActivityPlan_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_ActivityPlan")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "ActivityPlanYear_AcademicYear Properties"

    ''' <summary>
    ''' Reads through ActivityPlanYear_ActivityPlanYearLK; every ActivityPlanYear_* value property
    ''' below resolves its record the same way.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "AcademicYear")>
    Public ReadOnly Property ActivityPlanYear_AcademicYear As System.Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The Guid property cannot hold Nothing, so a missing activity plan year record
                ' becomes Guid.Empty.
                Return If(Me.ActivityPlanYear_ActivityPlanYearLK?.AcademicYear, Guid.Empty)
            End If
        End Get

    End Property

    Public ReadOnly Property ActivityPlanYear_AcademicYear_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("ActivityPlanYear_AcademicYear", caption) = False Then
                caption = EnsembleViewModel.GetTextString("AcademicYear", "Academic Year")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_AcademicYear_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_AcademicYear")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "ActivityPlanYear_ActivityRate Properties"

    <VSEditor("tblActivityPlanYear", "ActivityRate")>
    Public ReadOnly Property ActivityPlanYear_ActivityRate As Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Unlike AcademicYear, no default is substituted: a missing record or an unset
                ' rate both give a Nullable with no value, which the visibility rule tests.
                Return Me.ActivityPlanYear_ActivityPlanYearLK?.ActivityRate
            End If
        End Get

    End Property


    Public ReadOnly Property ActivityPlanYear_ActivityRate_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("ActivityPlanYear_ActivityRate", caption) = False Then
                caption = EnsembleViewModel.GetTextString("ActivityRate", "Activity Rate")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ActivityRate_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_ActivityRate")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' In list mode the column is hidden when the rate has no value, whether
                        ' the record is missing or the rate itself is unset.
                        If Me.ActivityPlanYear_ActivityRate.HasValue = False Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "ActivityPlanYear_Frequency Properties"

    <VSEditor("tblActivityPlanYear", "Frequency", MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_Frequency As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Frequency Value)"
            Else
                ' Nothing when the activity plan year record does not resolve.
                Return Me.ActivityPlanYear_ActivityPlanYearLK?.Frequency
            End If
        End Get

    End Property


    Public ReadOnly Property ActivityPlanYear_Frequency_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("ActivityPlanYear_Frequency", caption) = False Then
                caption = EnsembleViewModel.GetTextString("Frequency", "Frequency")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Frequency_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Frequency")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' Nothing compares equal to "" in VB, so an unresolved record hides the
                        ' frequency column in list mode.
                        If Me.ActivityPlanYear_Frequency = "" Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "ActivityPlanYear_Discount Properties"

    <VSEditor("tblActivityPlanYear", "Discount")>
    Public ReadOnly Property ActivityPlanYear_Discount As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' A missing record reads as 0, so callers cannot tell "no record" from "zero
                ' discount".
                Return If(Me.ActivityPlanYear_ActivityPlanYearLK?.Discount, 0D)
            End If
        End Get

    End Property

    ''' <summary>
    ''' Returns the user hook's formatted text when it supplies one; otherwise the discount is
    ''' formatted as currency.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Discount_Formatted As String
        Get
            Dim formatstring As String = ""

            If Me.UserGetFormattedValue("ActivityPlanYear_Discount", formatstring) = False Then
                ' String.Format without a provider uses the thread's current culture for "c". For
                ' example, 12.5 becomes "£12.50" under en-GB, and a missing record shows the
                ' culture's zero amount.
                formatstring = String.Format("{0:c}", Me.ActivityPlanYear_Discount)
            End If

            Return formatstring
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Discount_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("ActivityPlanYear_Discount", caption) = False Then
                caption = EnsembleViewModel.GetTextString("Discount", "Discount")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Discount_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Discount")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' In list mode a zero discount hides the column, and because of the 0D
                        ' fallback above an unresolved record does too.
                        If Me.ActivityPlanYear_Discount = 0 Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "ActivityPlanYear_OrderNo Properties"

    <VSEditor("tblActivityPlanYear", "OrderNo", MaxLength:=50)>
    Public ReadOnly Property ActivityPlanYear_OrderNo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(OrderNo Value)"
            Else
                ' Nothing when no activity plan year record resolves.
                Return Me.ActivityPlanYear_ActivityPlanYearLK?.OrderNo
            End If
        End Get

    End Property


    Public ReadOnly Property ActivityPlanYear_OrderNo_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("ActivityPlanYear_OrderNo", caption) = False Then
                caption = EnsembleViewModel.GetTextString("OrderNo", "Order No")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_OrderNo_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_OrderNo")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' Hides the column in list mode when the order number is empty or the
                        ' record is missing.
                        If Me.ActivityPlanYear_OrderNo = "" Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "ActivityPlanYear_Status Properties"

    <VSEditor("tblActivityPlanYear", "Status", MaxLength:=1)>
    Public ReadOnly Property ActivityPlanYear_Status As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time code "C" makes ActivityPlanYear_Status_Formatted show
                ' "Confirmed" in the designer.
                Return "C"
            Else
                Return Me.ActivityPlanYear_ActivityPlanYearLK?.Status
            End If
        End Get

    End Property

    ''' <summary>
    ''' Turns the one-letter status code into a word unless the user format hook returns True, in
    ''' which case its text is returned as it stands.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Status_Formatted As String
        Get
            Dim formatstring As String = ""

            If Me.UserGetFormattedValue("ActivityPlanYear_Status", formatstring) = False Then
                ' A Nothing status, including one from a missing record, gives an empty string.
                If Me.ActivityPlanYear_Status Is Nothing Then
                    formatstring = ""
                Else
                    ' Example: "D" gives "Draft" and "P" gives "Pending", while any code other
                    ' than C, D or P gives "".
                    Select Case Me.ActivityPlanYear_Status
                        Case "C"
                            formatstring = "Confirmed"
                        Case "D"
                            formatstring = "Draft"
                        Case "P"
                            formatstring = "Pending"
                        Case Else
                            formatstring = ""
                    End Select
                End If

            End If

            Return formatstring
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Status_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("ActivityPlanYear_Status", caption) = False Then
                caption = EnsembleViewModel.GetTextString("Status", "Status")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_Status_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Status")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' Nothing equals "" under VB string comparison, so a missing record hides
                        ' the status column in list mode.
                        If Me.ActivityPlanYear_Status = "" Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

#Region "ActivityPlanYear_ConfirmedDate Properties"

    <VSEditor("tblActivityPlanYear", "ConfirmedDate")>
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate As Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Passes through the nullable date, so a missing record or an unset date both give
                ' a Nullable with no value.
                Return Me.ActivityPlanYear_ActivityPlanYearLK?.ConfirmedDate
            End If
        End Get

    End Property

    ''' <summary>
    ''' Returns an empty string when no date is present and the user format hook returns False.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Formatted As String
        Get
            Dim formatstring As String = ""

            If Me.UserGetFormattedValue("ActivityPlanYear_ConfirmedDate", formatstring) = False Then
                If Me.ActivityPlanYear_ConfirmedDate.HasValue Then
                    ' Formats the date as a two-digit day, the abbreviated month name and a
                    ' two-digit year. It uses CurrentUICulture, whereas the discount currency uses
                    ' the thread's current culture, so the two can differ on one machine.
                    formatstring = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ActivityPlanYear_ConfirmedDate)
                End If

            End If

            Return formatstring
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Label As String
        Get
            Dim caption As String = ""

            If Me.UserGetLabelDsc("ActivityPlanYear_ConfirmedDate", caption) = False Then
                caption = EnsembleViewModel.GetTextString("ConfirmedDate", "Confirmed Date")
            End If

            Return caption
        End Get
    End Property

    Public ReadOnly Property ActivityPlanYear_ConfirmedDate_Visible As Boolean
        Get
            Dim userCheck As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_ConfirmedDate")

            Select Case userCheck
                Case TortenixCoreEnums.CheckVisibilityEnum.NoOverride
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Override
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckViewMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ListMode Then
                        ' In list mode the column is hidden when there is no confirmed date, which
                        ' also covers a missing record.
                        If Me.ActivityPlanYear_ConfirmedDate.HasValue = False Then Return False
                        Return True
                    End If
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

#End Region

End Class
