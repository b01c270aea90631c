' Exposes read-only display properties for a vision assignment row, each mirroring a field of one
' of two related teacher lookup rows: the partner or the moderator. Most fields have a value
' getter, a label getter and a visibility getter that the UI binds to together. Values pass
' through the lookup row with null-conditional access, so a missing row yields Nothing, False or
' 0, and in design mode every value getter returns a fixed sample instead. Labels ask
' UserGetLabelDsc first and fall back to EnsembleViewModel.GetTextString. Moderator_TeacherLK
' resolves the moderator row from the Moderator ID and caches it in m_Moderator_TeacherLK, and
' every Moderator_ value reads through that property.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Threading

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Internal/Private Member Declarations "

#End Region

#Region " NonModel Partner Properties "

    ''' <summary>
    ''' Visibility for the partner county field. UserCodeCheckVisibility decides first: visible_No
    ''' hides the field, visible_Yes shows it, and visible_Auto defers to the view mode and the
    ''' value. Any other result hides the field.
    ''' </summary>
    Public ReadOnly Property Partner_County_Visible As Boolean
        Get
            ' The same key string, "Partner_County", is passed to UserCodeCheckVisibility, so keys
            ' must match the property names the user code expects.
            Select Case UserCodeCheckVisibility("Partner_County")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    ' In Auto mode a field is hidden only when the view is read-only and there is
                    ' nothing to show. In edit modes it stays visible so the user sees the empty
                    ' slot.
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' In VB, a Nothing string equals "", so a partner lookup that is missing
                        ' or has no county also hides the field here.
                        If Partner_County = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any value of the enum other than the three handled ones falls here and hides the
                ' field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this value to the PostCode column of tblContact with a maximum
    ''' length of 10. The property itself is read-only and only reflects the lookup row.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Partner_PostCode As String
        Get
            ' In design mode no data context exists, so a literal placeholder is shown instead of
            ' touching Partner_TeacherLK.
            If Bootstrapper.isDesignMode Then
                Return "(PostCode Value)"
            Else
                ' Null-conditional access returns Nothing when there is no partner row.
                ' Partner_PostCode_Visible then treats that as empty.
                Return Partner_TeacherLK?.PostCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label starts as "" and is replaced either by UserGetLabelDsc or by the fallback text.
    ''' </summary>
    Public ReadOnly Property Partner_PostCode_Label As String
        Get
            Dim desc As String = ""
            ' When UserGetLabelDsc returns False, the label comes from GetTextString using the
            ' column key "PostCode" and the English default "Post Code". The property key
            ' ("Partner_PostCode") is used only for the user lookup.
            If Not UserGetLabelDsc("Partner_PostCode", desc) Then desc = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the county visibility. In Auto plus ReadOnly, a post code that is Nothing or
    ''' "" hides the field.
    ''' </summary>
    Public ReadOnly Property Partner_PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_PostCode")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Partner_PostCode = "" Then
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
    ''' Nullable Guid mirroring the ZendevioContactID column of tblContact. It is Nothing when there
    ''' is no partner row or the row has no value.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property Partner_ZendevioContactID As Guid?
        Get
            ' The design-time value is a fixed Guid parsed from a literal, so the designer has
            ' something to render.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Partner_TeacherLK?.ZendevioContactID yields Nothing for a missing partner, and
                ' it is returned unchanged as Guid?.
                Return Partner_TeacherLK?.ZendevioContactID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback key is "ZendevioContactID", with default text "Zendevio Contact ID".
    ''' </summary>
    Public ReadOnly Property Partner_ZendevioContactID_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Partner_ZendevioContactID", desc) Then desc = EnsembleViewModel.GetTextString("ZendevioContactID", "Zendevio Contact ID")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' For a Guid? the Auto empty test is HasValue rather than a string comparison.
    ''' </summary>
    Public ReadOnly Property Partner_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_ZendevioContactID")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' A missing partner row and a row with no contact ID both produce a
                        ' Nothing Guid?, so both hide the field in read-only Auto mode.
                        If Not Partner_ZendevioContactID.HasValue Then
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
    ''' Boolean mirror of BlockAllCommunication in tblContact. Unlike the string fields, it never
    ''' yields Nothing.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property Partner_BlockAllCommunication As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(..., False) collapses the Nothing from a missing partner row into False. The
                ' UI therefore cannot tell "no partner" from "partner with the flag off".
                Return If(Partner_TeacherLK?.BlockAllCommunication, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_BlockAllCommunication_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Partner_BlockAllCommunication", desc) Then desc = EnsembleViewModel.GetTextString("BlockAllCommunication", "Block All Communication")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state, so this visibility depends only on
    ''' UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property Partner_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_BlockAllCommunication")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                ' Both branches of the view-mode test return True. In Auto mode the field is shown
                ' in every view mode, and only visible_No or an unrecognised result hides it.
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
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
    ''' Mirrors VisionLicenceAllocated from tblTeacher. A missing partner row reads as False through
    ''' the If fallback below.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionLicenceAllocated")>
    Public ReadOnly Property Partner_VisionLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Same Nothing-to-False coalescing as Partner_BlockAllCommunication.
                Return If(Partner_TeacherLK?.VisionLicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_VisionLicenceAllocated_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Partner_VisionLicenceAllocated", desc) Then desc = EnsembleViewModel.GetTextString("VisionLicenceAllocated", "Vision Licence Allocated")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' As with the other Boolean fields, Auto shows the field regardless of ViewMode.
    ''' </summary>
    Public ReadOnly Property Partner_VisionLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_VisionLicenceAllocated")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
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
    ''' Mirrors AppraiseLicenceAllocated from tblTeacher, with False when there is no partner row or
    ''' in design mode.
    ''' </summary>
    <VSEditor("tblTeacher", "AppraiseLicenceAllocated")>
    Public ReadOnly Property Partner_AppraiseLicenceAllocated As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Partner_TeacherLK?.AppraiseLicenceAllocated, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_AppraiseLicenceAllocated_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Partner_AppraiseLicenceAllocated", desc) Then desc = EnsembleViewModel.GetTextString("AppraiseLicenceAllocated", "Appraise Licence Allocated")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Auto mode shows this flag in every view mode, since a Boolean has no empty value to hide.
    ''' </summary>
    Public ReadOnly Property Partner_AppraiseLicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_AppraiseLicenceAllocated")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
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
    ''' Mirrors the Archive column of tblTeacher for the partner. It reads False when no partner row
    ''' is resolved.
    ''' </summary>
    <VSEditor("tblTeacher", "Archive")>
    Public ReadOnly Property Partner_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Partner_TeacherLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Partner_Archive_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Partner_Archive", desc) Then desc = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean visibility rule: only the user code's result can hide the field.
    ''' </summary>
    Public ReadOnly Property Partner_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Partner_Archive")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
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

#Region " NonModel Moderator Properties "

    ''' <summary>
    ''' Resolves the moderator's lookup row from the nullable Moderator ID. The getter may fill
    ''' m_Moderator_TeacherLK as a cache, and the setter writes the chosen row's ID back into
    ''' Moderator and flags the change.
    ''' </summary>
    Public Property Moderator_TeacherLK As LKTeacherViewModel
        Get
            ' With no Moderator ID there is no row to find, and the getter returns Nothing without
            ' touching the cache.
            If Moderator.HasValue Then
                ' When the owning record card is exactly a TeacherViewModel, that teacher's
                ' lookup row is returned as the moderator when its ID equals Moderator. The
                ' cache is neither read nor written on this path. The type test is an exact
                ' match, so a subclass of TeacherViewModel falls through to the list search
                ' below.
                If (ParentCollection IsNot Nothing) AndAlso
                    (ParentCollection.ParentRecordCardViewModel IsNot Nothing) AndAlso
                    (ParentCollection.ParentRecordCardViewModel.GetType Is GetType(TeacherViewModel)) AndAlso
                    (DirectCast(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel IsNot Nothing) AndAlso
                    (DirectCast(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel.ID = Moderator) Then
                    Return DirectCast(ParentCollection.ParentRecordCardViewModel, TeacherViewModel).LKTeacherViewModel
                ElseIf (ParentCollection IsNot Nothing) AndAlso (ParentCollection.TeacherLK Is Nothing) Then
                    Return Nothing
                ElseIf (ParentCollection Is Nothing) AndAlso (TeacherLK Is Nothing) Then
                    Return Nothing
                Else
                    ' The cache is reused only while its ID still equals Moderator. After
                    ' Moderator changes, the next read rescans the list.
                    If (m_Moderator_TeacherLK Is Nothing) OrElse (m_Moderator_TeacherLK.ID <> Moderator) Then
                        ' The cache is cleared before scanning, so a failed search leaves it
                        ' Nothing instead of holding the previous moderator.
                        m_Moderator_TeacherLK = Nothing
                        ' An attached row searches the collection's shared TeacherLK list rather
                        ' than its own.
                        If ParentCollection IsNot Nothing Then
                            ' This is a linear scan, and the first row with a matching ID
                            ' wins. If the list holds duplicate IDs, the earliest one is used.
                            ' When no row matches, the getter returns
                            ' Nothing.
                            For Each teacher As LKTeacherViewModel In ParentCollection.TeacherLK
                                If teacher.ID = Moderator Then
                                    m_Moderator_TeacherLK = teacher
                                    Exit For
                                End If
                            Next
                        Else
                            ' A detached row searches its own TeacherLK list, with the same
                            ' first-match rule as the collection search above.
                            For Each teacher As LKTeacherViewModel In TeacherLK
                                If teacher.ID = Moderator Then
                                    m_Moderator_TeacherLK = teacher
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' This is either the cached row from an earlier read or the result of the scan
                    ' just made.
                    Return m_Moderator_TeacherLK
                End If
            Else
                ' Reached when Moderator has no value. Every Moderator_ display property then
                ' reads Nothing, False or 0.
                Return Nothing
            End If
        End Get
        Set(value As LKTeacherViewModel)
            ' The cache is set first, so a later get returns this object as long as its ID matches
            ' Moderator. Assigning Nothing only clears the cache and leaves Moderator as it was.
            m_Moderator_TeacherLK = value
            ' When Moderator is Nothing, Moderator <> ID evaluates to Nothing, which counts as
            ' False. The explicit Not HasValue test is what lets a first assignment through.
            ' Example: Moderator Nothing with a row of ID 7 sets Moderator to 7. Moderator 7 with
            ' a row of ID 7 changes nothing and marks nothing modified.
            If (m_Moderator_TeacherLK IsNot Nothing) AndAlso ((Moderator <> m_Moderator_TeacherLK.ID) OrElse (Not Moderator.HasValue)) Then
                ' Writing Moderator keeps the ID and the cached row consistent, so the getter's
                ' cache test passes on the next read.
                Moderator = m_Moderator_TeacherLK.ID
                ' The modified flag goes on the collection when the row is attached and on the row
                ' itself otherwise.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display name of the resolved moderator. It is Nothing when Moderator_TeacherLK resolves
    ''' nothing, and this property has no matching label or visibility getter here.
    ''' </summary>
    Public ReadOnly Property Moderator_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Each read goes through the Moderator_TeacherLK getter, so it reflects the
                ' current Moderator ID. It may trigger a list scan when the cache is stale.
                Return Moderator_TeacherLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors LastName from tblContact for the moderator, capped at 30 characters by its editor
    ''' attribute.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Moderator_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                ' Nothing when there is no moderator. That is what lets Moderator_LastName_Visible
                ' hide it in read-only Auto mode.
                Return Moderator_TeacherLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_LastName_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_LastName", desc) Then desc = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Standard visibility rule keyed by "Moderator_LastName". User code decides first, and Auto
    ''' hides an empty last name only when ViewMode is ReadOnly.
    ''' </summary>
    Public ReadOnly Property Moderator_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_LastName")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' A Nothing last name compares equal to "" in VB, so a missing moderator
                        ' also hides the field.
                        If Moderator_LastName = "" Then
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
    ''' Nullable start date from tblTeacher. It is Nothing both when the moderator has no date and
    ''' when no moderator is resolved.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property Moderator_DateStarted As Date?
        Get
            If Bootstrapper.isDesignMode Then
                ' A fixed sample date is used in the designer so formatted bindings have something
                ' to show.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing propagates through the null-conditional access and stays as a Nothing
                ' Date?.
                Return Moderator_TeacherLK?.DateStarted
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user code may supply the text. Otherwise a present date is formatted, and a missing date
    ''' leaves "".
    ''' </summary>
    Public ReadOnly Property Moderator_DateStarted_Formatted As String
        Get
            Dim formatted As String = ""
            ' UserGetFormattedValue returning True means it already filled formatted, and the
            ' built-in format is skipped.
            If Not UserGetFormattedValue("Moderator_DateStarted", formatted) Then
                ' The dd-MMM-yy pattern gives a two-digit day, the month's abbreviated name in the
                ' current UI culture, and a two-digit year. Month names therefore follow the UI
                ' language, not the formatting culture.
                If Moderator_DateStarted.HasValue Then formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_DateStarted)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Label fallback uses key "DateStarted" with default text "Date Started".
    ''' </summary>
    Public ReadOnly Property Moderator_DateStarted_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_DateStarted", desc) Then desc = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' For a Date? the Auto empty test is HasValue. A missing start date hides the field only in
    ''' read-only mode.
    ''' </summary>
    Public ReadOnly Property Moderator_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DateStarted")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' Both a missing moderator and a moderator with no start date give Not
                        ' HasValue here.
                        If Not Moderator_DateStarted.HasValue Then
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
    ''' Nullable finish date from tblTeacher for the moderator, following the same rules as
    ''' Moderator_DateStarted.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property Moderator_DateFinished As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Moderator_TeacherLK?.DateFinished
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same two-step formatting as the start date: user code first, then dd-MMM-yy in the UI
    ''' culture, or "" when there is no date.
    ''' </summary>
    Public ReadOnly Property Moderator_DateFinished_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("Moderator_DateFinished", formatted) Then
                ' Formatted only when a finish date exists, so a blank field stays "" rather than
                ' showing a default date.
                If Moderator_DateFinished.HasValue Then formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_DateFinished)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Moderator_DateFinished_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_DateFinished", desc) Then desc = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Hides an absent finish date in read-only Auto mode and shows the slot in edit modes.
    ''' </summary>
    Public ReadOnly Property Moderator_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DateFinished")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Not Moderator_DateFinished.HasValue Then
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
    ''' Moderator pay reference from tblTeacher, limited to 20 characters by its editor attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property Moderator_PayReference As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(PayReference Value)"
            Else
                Return Moderator_TeacherLK?.PayReference
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label fallback key is "PayReference", with default text "Pay Reference".
    ''' </summary>
    Public ReadOnly Property Moderator_PayReference_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_PayReference", desc) Then desc = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' String visibility rule: Auto hides a Nothing or "" pay reference only when ViewMode is
    ''' ReadOnly.
    ''' </summary>
    Public ReadOnly Property Moderator_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_PayReference")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' A missing moderator makes Moderator_PayReference Nothing, which also
                        ' matches "" here.
                        If Moderator_PayReference = "" Then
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
    ''' Integer code from tblTeacher.ContractBasis. Moderator_ContractBasis_Formatted turns it into
    ''' text.
    ''' </summary>
    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property Moderator_ContractBasis As Integer
        Get
            If Bootstrapper.isDesignMode Then
                Return 0
            Else
                ' A missing moderator row coalesces to 0, the same value used for "Claims" below.
                Return If(Moderator_TeacherLK?.ContractBasis, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the numeric contract basis to display text unless the user code supplies its own text.
    ''' </summary>
    Public ReadOnly Property Moderator_ContractBasis_Formatted As String
        Get
            Dim formatted As String = ""
            ' When UserGetFormattedValue returns True, its text is kept and the fixed mapping
            ' below is not applied.
            If Not UserGetFormattedValue("Moderator_ContractBasis", formatted) Then
                ' Example: 0 gives "Claims", 1 gives "Contract" and 2 gives "Sub Contract". No
                ' moderator also reads as 0 and so shows "Claims".
                Select Case Moderator_ContractBasis
                    Case 0
                        formatted = "Claims"
                    Case 1
                        formatted = "Contract"
                    Case 2
                        formatted = "Sub Contract"
                    ' Any code outside 0 to 2 formats as "", with no error.
                    Case Else
                        formatted = ""
                End Select
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Moderator_ContractBasis_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_ContractBasis", desc) Then desc = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for contract basis uses 0 as its empty value.
    ''' </summary>
    Public ReadOnly Property Moderator_ContractBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_ContractBasis")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        ' Because 0 is also the "Claims" code, in read-only Auto mode a moderator
                        ' on Claims basis is hidden exactly like a missing moderator.
                        If Moderator_ContractBasis = 0 Then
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
    ''' Boolean mirror of QualifiedTeacher from tblTeacher. It reads False with no moderator row.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property Moderator_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Nothing from a missing moderator row is coalesced to False.
                Return If(Moderator_TeacherLK?.QualifiedTeacher, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_QualifiedTeacher_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_QualifiedTeacher", desc) Then desc = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Boolean field, so Auto shows it in every view mode, and only the user code can hide it.
    ''' </summary>
    Public ReadOnly Property Moderator_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_QualifiedTeacher")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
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
    ''' Mirrors DfEENo from tblTeacher for the moderator, with a 12-character editor limit.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property Moderator_DfEENo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DfEENo Value)"
            Else
                ' Nothing when no moderator row is resolved, which the visibility check treats as
                ' empty.
                Return Moderator_TeacherLK?.DfEENo
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_DfEENo_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_DfEENo", desc) Then desc = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Auto hides an empty DfEENo only when ViewMode is ReadOnly.
    ''' </summary>
    Public ReadOnly Property Moderator_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DfEENo")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Moderator_DfEENo = "" Then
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
    ''' Moderator travel base from tblTeacher, limited to 30 characters.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property Moderator_TravelBase As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(TravelBase Value)"
            Else
                Return Moderator_TeacherLK?.TravelBase
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_TravelBase_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_TravelBase", desc) Then desc = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Same string visibility rule, keyed by "Moderator_TravelBase".
    ''' </summary>
    Public ReadOnly Property Moderator_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_TravelBase")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Moderator_TravelBase = "" Then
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
    ''' Standard pay code for the moderator from tblTeacher, with a 10-character editor limit.
    ''' </summary>
    <VSEditor("tblTeacher", "StdPayCode", MaxLength:=10)>
    Public ReadOnly Property Moderator_StdPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(StdPayCode Value)"
            Else
                Return Moderator_TeacherLK?.StdPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_StdPayCode_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_StdPayCode", desc) Then desc = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Hides an empty standard pay code in read-only Auto mode.
    ''' </summary>
    Public ReadOnly Property Moderator_StdPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_StdPayCode")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Moderator_StdPayCode = "" Then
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
    ''' Back pay code for the moderator from tblTeacher, with a 10-character editor limit.
    ''' </summary>
    <VSEditor("tblTeacher", "BackPayCode", MaxLength:=10)>
    Public ReadOnly Property Moderator_BackPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BackPayCode Value)"
            Else
                Return Moderator_TeacherLK?.BackPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_BackPayCode_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_BackPayCode", desc) Then desc = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Hides an empty back pay code in read-only Auto mode and shows it in edit modes.
    ''' </summary>
    Public ReadOnly Property Moderator_BackPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_BackPayCode")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Moderator_BackPayCode = "" Then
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
    ''' Sick pay code for the moderator from tblTeacher, with a 10-character editor limit.
    ''' </summary>
    <VSEditor("tblTeacher", "SickPayCode", MaxLength:=10)>
    Public ReadOnly Property Moderator_SickPayCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SickPayCode Value)"
            Else
                Return Moderator_TeacherLK?.SickPayCode
            End If
        End Get
    End Property

    Public ReadOnly Property Moderator_SickPayCode_Label As String
        Get
            Dim desc As String = ""
            If Not UserGetLabelDsc("Moderator_SickPayCode", desc) Then desc = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            Return desc
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other pay codes: user code first, then Auto hides an empty value only when
    ''' read-only.
    ''' </summary>
    Public ReadOnly Property Moderator_SickPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_SickPayCode")
                Case CheckVisibilityEnum.visible_No
                    Return False
                Case CheckVisibilityEnum.visible_Yes
                    Return True
                Case CheckVisibilityEnum.visible_Auto
                    If ViewMode = ViewModeEnum.ReadOnly Then
                        If Moderator_SickPayCode = "" Then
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
    ''' Expenses code for the moderator from tblTeacher, with a 10-character editor limit. This is a
    ''' value getter only, with no label or visibility companion here.
    ''' </summary>
    <VSEditor("tblTeacher", "ExpensesCode", MaxLength:=10)>
    Public ReadOnly Property Moderator_ExpensesCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ExpensesCode Value)"
            Else
                ' Reads through Moderator_TeacherLK like the other moderator fields, so it is
                ' Nothing when no moderator is resolved.
                Return Moderator_TeacherLK?.ExpensesCode
            End If
        End Get
    End Property

#End Region

End Class
