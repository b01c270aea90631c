' Extends the partial ApplicationLineViewModel with read-only views of four related lookup records
' (exam centre, exam board grade, exam session time slot and gender), each paired with label and
' visibility properties for the editor. Each value property reads through a resolved lookup view
' model. That lookup is found by matching the line's stored foreign-key ID against a lookup list,
' and the match is cached in a backing field. In design mode the value properties return fixed
' placeholders and never touch a lookup. Label properties let UserGetLabelDsc override the text
' before falling back to XperiosLanguage, and visibility properties turn the result of
' UserCodeCheckVisibility into a Boolean. Setting a resolved lookup writes its ID back to the
' foreign key and flags either the parent collection or the line as modified. The time slot lookup
' is the exception: it loads on a background task, so reads can return the old cached value until
' that load finishes.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region " Auto generated code "

#Region " Tortenix Objects "
#Region " ExamCentre "

    ''' <summary>
    ''' Reads through ExamCentre_ExamBoardCentreLK, so the value follows whatever centre lookup that
    ''' property currently resolves. The attribute ties the property to the ExamBoard column of
    ''' tblExamBoardCentre for the editor.
    ''' </summary>
    <VSEditorAttribute("tblExamBoardCentre", "ExamBoard")> Public ReadOnly Property ExamCentre_ExamBoard As Guid
        Get
            ' The design-mode check comes first so that designers render placeholder data without
            ' resolving any lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ExamCentre_ExamBoardCentreLK?.ExamBoard
            End If
        End Get
    End Property

    Public ReadOnly Property ExamCentre_ExamBoard_Label() As String
        Get
            Dim _Dsc As String = ""

            ' UserGetLabelDsc is a per-field hook keyed by the property name as a string. When it
            ' returns True, the text it left in _Dsc wins. Otherwise the language table lookup
            ' supplies the label, with the second argument as its fallback text.
            If UserGetLabelDsc("ExamCentre_ExamBoard", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
        End Get
    End Property

    Public ReadOnly Property ExamCentre_ExamBoard_Visible() As Boolean
        Get
            ' The visibility rule comes from UserCodeCheckVisibility for this field name. Any
            ' value not handled below, including values added to the enum later, hides the field.
            Select Case UserCodeCheckVisibility("ExamCentre_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                ' For this field the optional case shows the value in every view mode.
                ' ExamBoardGrade_ExamBoardGradeDsc differs: it hides a blank value in Edit_Item.
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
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
    ''' Mirrors ExamCentre_ExamBoard, reading the Archive flag from the same resolved centre lookup.
    ''' </summary>
    <VSEditorAttribute("tblExamBoardCentre", "Archive")> Public ReadOnly Property ExamCentre_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return ExamCentre_ExamBoardCentreLK?.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property ExamCentre_Archive_Label() As String
        Get
            Dim _Dsc As String = ""

            ' Works like the other label properties: a hook override first, then the language
            ' string keyed "Archive".
            If UserGetLabelDsc("ExamCentre_Archive", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property ExamCentre_Archive_Visible() As Boolean
        Get
            ' Follows the same mapping as ExamCentre_ExamBoard_Visible, keyed by
            ' "ExamCentre_Archive".
            Select Case UserCodeCheckVisibility("ExamCentre_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ExamBoardGrade "

    ''' <summary>
    ''' Resolves the grade record for the ExamBoardGrade foreign key in three stages. With no key it
    ''' returns Nothing. When the owning collection belongs to an ExamBoardGradeViewModel, it takes
    ''' that parent's own lookup directly. Otherwise it searches a lookup list and caches the match
    ''' in m_ExamBoardGrade_ExamBoardGradeLK. The cache is rebuilt only when its ID stops matching
    ''' the key.
    ''' </summary>
    Public Property ExamBoardGrade_ExamBoardGradeLK() As LKExamBoardGradeViewModel
        Get
            If ExamBoardGrade Is Nothing Then
                Return Nothing
            Else
                ' GetType() Is GetType(...) is an exact type test, so a subclass of
                ' ExamBoardGradeViewModel does not take this shortcut.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ExamBoardGradeViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, ExamBoardGradeViewModel).LKExamBoardGradeViewModel
                Else
                    ' While the line sits in a collection, only the collection's list is searched;
                    ' the line's own ExamBoardGradeLK is ignored even if it is loaded. A
                    ' collection whose list is not loaded yields Nothing without touching the
                    ' cache.
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.ExamBoardGradeLK Is Nothing Then
                        Return Nothing
                    End If

                    ' A line outside any collection needs its own ExamBoardGradeLK list, and
                    ' returns Nothing when that list is not loaded.
                    If ParentCollection Is Nothing AndAlso ExamBoardGradeLK Is Nothing Then
                        Return Nothing
                    End If

                    ' For example, if the cache holds grade A and ExamBoardGrade is changed to B,
                    ' the ID test fails, the cache is cleared and the list is searched for B. If
                    ' the ID still equals A, the cached record is returned and no search runs.
                    If m_ExamBoardGrade_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGrade_ExamBoardGradeLK.ID <> ExamBoardGrade Then
                        ' Clearing the cache before the search means a key missing from the list
                        ' returns Nothing rather than the previously cached record.
                        m_ExamBoardGrade_ExamBoardGradeLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            ' Exit For keeps the first entry whose ID matches. If no entry matches,
                            ' Nothing is returned.
                            For Each _LK As LKExamBoardGradeViewModel In ParentCollection.ExamBoardGradeLK
                                If _LK.ID = ExamBoardGrade Then
                                    m_ExamBoardGrade_ExamBoardGradeLK = _LK
                                    Exit For
                                End If
                            Next
                        Else
                            ' Applies the same first-match search to the line's own list when it
                            ' has no parent collection.
                            For Each _LK As LKExamBoardGradeViewModel In ExamBoardGradeLK
                                If _LK.ID = ExamBoardGrade Then
                                    m_ExamBoardGrade_ExamBoardGradeLK = _LK
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_ExamBoardGrade_ExamBoardGradeLK
                End If
            End If
        End Get
        Set(ByVal value As LKExamBoardGradeViewModel)
            ' The backing field takes the value even when it is Nothing, but a Nothing value
            ' leaves ExamBoardGrade untouched. The next read therefore resolves the old key again.
            m_ExamBoardGrade_ExamBoardGradeLK = value

            If Not m_ExamBoardGrade_ExamBoardGradeLK Is Nothing Then
                ' The foreign key and the modified flag change only when the ID actually differs,
                ' so assigning the record that is already selected does not mark anything as
                ' modified.
                If ExamBoardGrade Is Nothing OrElse ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID Then
                    ExamBoardGrade = m_ExamBoardGrade_ExamBoardGradeLK.ID
                    ' An attached line reports its change through ParentCollection.Modified, and a
                    ' detached line flags itself. This relies on ParentCollection being set
                    ' whenever Attached is True.
                    If Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing outside design mode whenever the grade lookup cannot be resolved.
    ''' </summary>
    Public ReadOnly Property ExamBoardGrade_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return ExamBoardGrade_ExamBoardGradeLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=50 tells the editor the column width of ExamBoardGradeDsc. The value itself is
    ''' read from the resolved grade and is Nothing when none resolves.
    ''' </summary>
    <VSEditorAttribute("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)> Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ExamBoardGradeDsc Value)"
            Else
                Return ExamBoardGrade_ExamBoardGradeLK?.ExamBoardGradeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
                        ' VB string equality treats Nothing as equal to "". An unresolved grade
                        ' and an empty description are therefore both hidden when editing an item,
                        ' and both are shown in the other view modes.
                        If ExamBoardGrade_ExamBoardGradeDsc = "" Then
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

    ''' <summary>
    ''' Reads the grade's ExamBoard, which is separate from the centre's ExamBoard exposed by
    ''' ExamCentre_ExamBoard.
    ''' </summary>
    <VSEditorAttribute("tblExamBoardGrade", "ExamBoard")> Public ReadOnly Property ExamBoardGrade_ExamBoard As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ExamBoardGrade_ExamBoardGradeLK?.ExamBoard
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ExamBoard_Label() As String
        Get
            Dim _Dsc As String = ""

            ' The override key "ExamBoardGrade_ExamBoard" keeps this label apart from the
            ' centre's, even though both fall back to the same "ExamBoard" language string.
            If UserGetLabelDsc("ExamBoardGrade_ExamBoard", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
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
    ''' Reads the Archive flag of the resolved grade, not of the exam centre.
    ''' </summary>
    <VSEditorAttribute("tblExamBoardGrade", "Archive")> Public ReadOnly Property ExamBoardGrade_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return ExamBoardGrade_ExamBoardGradeLK?.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Archive_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamBoardGrade_Archive", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property ExamBoardGrade_Archive_Visible() As Boolean
        Get
            ' Follows the same mapping as the other non-blank-checked fields, keyed by
            ' "ExamBoardGrade_Archive".
            Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region " ExamSessionTimeSlot "

    ''' <summary>
    ''' Unlike the grade and gender lookups, this getter never searches a list itself. When the key
    ''' is Nothing it clears the cache. When the cache is missing or holds a different ID, it starts
    ''' EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync on the thread pool without
    ''' waiting and returns the current cached value. That value can be Nothing or the previous slot
    ''' until the load completes.
    ''' </summary>
    Public Property ExamSessionTimeSlot_ExamSessionTimeSlotLK() As LKExamSessionTimeSlotViewModel
        Get
            If ExamSessionTimeSlot Is Nothing Then
                m_ExamSessionTimeSlot_ExamSessionTimeSlotLK = Nothing
            Else
                If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK Is Nothing OrElse m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID <> ExamSessionTimeSlot Then
                    ' The task is not awaited or stored, so every read made while the cache is
                    ' still stale starts another load, and the result reaches callers only on a
                    ' later read.
                    Task.Run(Function() EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync())
                End If
            End If

            Return m_ExamSessionTimeSlot_ExamSessionTimeSlotLK
        End Get
        Set(ByVal value As LKExamSessionTimeSlotViewModel)
            ' Uses the same write-back rule as the grade setter. Assigning a slot here also fills
            ' the cache immediately, so no background load runs on the next read.
            m_ExamSessionTimeSlot_ExamSessionTimeSlotLK = value

            If Not m_ExamSessionTimeSlot_ExamSessionTimeSlotLK Is Nothing Then
                If ExamSessionTimeSlot Is Nothing OrElse ExamSessionTimeSlot <> m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID Then
                    ExamSessionTimeSlot = m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID
                    If Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' May return Nothing, or the previous slot's name, while a background load is still pending.
    ''' </summary>
    Public ReadOnly Property ExamSessionTimeSlot_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Its value depends on the asynchronously loaded slot, so it can briefly reflect an earlier
    ''' slot after ExamSessionTimeSlot changes.
    ''' </summary>
    <VSEditorAttribute("tblExamSessionTimeSlot", "ExamSession")> Public ReadOnly Property ExamSessionTimeSlot_ExamSession As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.ExamSession
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamSessionTimeSlot_ExamSession", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_ExamSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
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
    ''' Design mode returns a fixed date parsed by CDate from a literal.
    ''' </summary>
    <VSEditorAttribute("tblExamSessionTimeSlot", "SlotTime")> Public ReadOnly Property ExamSessionTimeSlot_SlotTime As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.SlotTime
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Formatted() As String
        Get
            Dim _Dsc As String = ""

            ' UserGetFormattedValue can supply the whole display string. Otherwise the date is
            ' formatted in the current UI culture as a two-digit day, an abbreviated month name
            ' and a two-digit year, and the time of day is dropped even though the column is
            ' called SlotTime.
            If UserGetFormattedValue("ExamSessionTimeSlot_SlotTime", _Dsc) = True Then Return _Dsc

            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSessionTimeSlot_SlotTime)
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamSessionTimeSlot_SlotTime", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_SlotTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
                        ' Comparing a Date to Nothing compares it with Date's default value
                        ' (midnight on 1 January of year 1). Only that exact value counts as blank
                        ' and is hidden when editing.
                        If ExamSessionTimeSlot_SlotTime = Nothing Then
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

    ''' <summary>
    ''' Byte limits the value to 0 through 255, and design mode shows 1.
    ''' </summary>
    <VSEditorAttribute("tblExamSessionTimeSlot", "AvailableSpaces")> Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.AvailableSpaces
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamSessionTimeSlot_AvailableSpaces", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_AvailableSpaces_Visible() As Boolean
        Get
            ' Unlike Duration, this field gives no blank test in the optional case, so a zero
            ' count is still shown.
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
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
    ''' Uses the same Byte range as AvailableSpaces. Nothing here compares the two counts.
    ''' </summary>
    <VSEditorAttribute("tblExamSessionTimeSlot", "AllocatedSpaces")> Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.AllocatedSpaces
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamSessionTimeSlot_AllocatedSpaces", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_AllocatedSpaces_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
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
    ''' Design mode returns 1, which keeps the field visible under the blank rule below.
    ''' </summary>
    <VSEditorAttribute("tblExamSessionTimeSlot", "Duration")> Public ReadOnly Property ExamSessionTimeSlot_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.Duration
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_Duration_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamSessionTimeSlot_Duration", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
                        ' An Integer compared to Nothing is compared to 0, so a duration of 0 is
                        ' treated as blank and hidden when editing an item. A duration of 1 or
                        ' more is shown.
                        If ExamSessionTimeSlot_Duration = Nothing Then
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

    ''' <summary>
    ''' This is the only nullable projection in this file. It stays Nothing when no slot is resolved
    ''' or the slot has no applicant.
    ''' </summary>
    <VSEditorAttribute("tblExamSessionTimeSlot", "ExamSessionApplicant")> Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.ExamSessionApplicant
            End If
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Label() As String
        Get
            Dim _Dsc As String = ""

            If UserGetLabelDsc("ExamSessionTimeSlot_ExamSessionApplicant", _Dsc) = True Then Return _Dsc

            Return XperiosLanguage.GetLanguageString("ExamSessionApplicant", "Exam Session Applicant")
        End Get
    End Property

    Public ReadOnly Property ExamSessionTimeSlot_ExamSessionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSessionTimeSlot_ExamSessionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_HideFromUser
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Mandatory_ShowToUser
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Optional_ShowToUserIfValueNotBlank
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit_Item Then
                        ' HasValue is False both for an unresolved slot and for a slot with no
                        ' applicant, so both cases are hidden when editing.
                        If ExamSessionTimeSlot_ExamSessionApplicant.HasValue = False Then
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

#End Region
#Region " Gender "

    ''' <summary>
    ''' Resolves the gender lookup by the same three-stage rule as ExamBoardGrade_ExamBoardGradeLK,
    ''' using GenderLK lists and the m_Gender_GenderLK cache.
    ''' </summary>
    Public Property Gender_GenderLK() As LKGenderViewModel
        Get
            If Gender Is Nothing Then
                Return Nothing
            Else
                ' This shortcut applies when the owning collection's parent is exactly a
                ' GenderViewModel.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(GenderViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, GenderViewModel).LKGenderViewModel
                Else
                    If ParentCollection IsNot Nothing AndAlso ParentCollection.GenderLK Is Nothing Then
                        Return Nothing
                    End If

                    If ParentCollection Is Nothing AndAlso GenderLK Is Nothing Then
                        Return Nothing
                    End If

                    ' The cache is rebuilt only when Gender no longer matches the cached ID. If no
                    ' entry has that ID, the result is Nothing.
                    If m_Gender_GenderLK Is Nothing OrElse m_Gender_GenderLK.ID <> Gender Then
                        m_Gender_GenderLK = Nothing
                        If ParentCollection IsNot Nothing Then
                            For Each _LK As LKGenderViewModel In ParentCollection.GenderLK
                                If _LK.ID = Gender Then
                                    m_Gender_GenderLK = _LK
                                    Exit For
                                End If
                            Next
                        Else
                            For Each _LK As LKGenderViewModel In GenderLK
                                If _LK.ID = Gender Then
                                    m_Gender_GenderLK = _LK
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    Return m_Gender_GenderLK
                End If
            End If
        End Get
        Set(ByVal value As LKGenderViewModel)
            ' A Nothing value clears only the cache and leaves Gender as it is. A different record
            ' updates Gender and flags the collection or the line as modified.
            m_Gender_GenderLK = value

            If Not m_Gender_GenderLK Is Nothing Then
                If Gender Is Nothing OrElse Gender <> m_Gender_GenderLK.ID Then
                    Gender = m_Gender_GenderLK.ID
                    If Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing outside design mode when Gender is Nothing or has no match in the relevant
    ''' GenderLK list.
    ''' </summary>
    Public ReadOnly Property Gender_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                Return Gender_GenderLK?.DisplayName
            End If
        End Get
    End Property


#End Region
#End Region

#End Region


End Class
