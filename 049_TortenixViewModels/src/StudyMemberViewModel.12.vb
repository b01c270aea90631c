' Supplies display-ready field aliases for a study member record: a formatted invoice type, plus
' lookup-backed values for two bursary slots, a VAT code and a previous study member record. Each
' field group pairs a value with a _Label and a _Visible property. Labels and visibility ask user
' hooks first (UserGetLabelDsc, UserCodeCheckVisibility) and fall back to text strings or the view
' mode. Each lookup property turns a stored key into a cached lookup view model, and the
' description, archive, rate and ID properties read through it. Setting a lookup writes its ID
' back to the key and flags either the parent collection or this record as modified.
Option Strict Off
Option Explicit On

Imports Tortenix.Models
Imports Zendevio.Models
Imports System.Data.SqlClient
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Zendevio.DataProxy

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Instance Variables"

#End Region


#Region "Field Aliases"

    ''' <summary>
    ''' Turns the stored invoice type code into a display name. UserGetFormattedValue gets the first
    ''' chance; when it returns True, val is returned as it stands after that call.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Formatted As String
        Get
            Dim val As String = ""
            ' The code table below is used only when the hook returns False, so user code can
            ' override any or all of these names.
            If UserGetFormattedValue("InvoiceTransID_InvoiceType", val) = False Then
                Select Case InvoiceTransID_InvoiceType
                    Case 1
                        val = "Pupil Charge"
                    Case 11
                        val = "Audition"
                    Case 12
                        val = "Event"
                    Case 13
                        val = "Study"
                    Case 15
                        val = "Exams Sessions"
                    Case 2
                        val = "Group Membership"
                    Case 3
                        val = "Hire Charge"
                    ' Codes not listed, such as 14, produce an empty string rather than the number
                    ' itself.
                    Case Else
                        val = ""
                End Select
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Follows the same label pattern as every _Label property here: a user label wins. Otherwise
    ''' GetTextString is called with a text key and a default-looking caption.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("InvoiceTransID_InvoiceType", val) = False Then
                Return EnsembleViewModel.GetTextString("InvoiceType", "Invoice Type")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the visibility pattern shared by every _Visible property here. Hidden maps to False
    ''' and Visible to True. Context is decided by view mode, and any other hook result gives False.
    ''' </summary>
    Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    ' For this field both view-mode branches return True, so a Context answer
                    ' always shows it.
                    If ViewMode = ViewModeEnum.Create Then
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
    ''' Resolves the Bursary1 key to a bursary lookup. An empty key gives Nothing. If the parent
    ''' record card is itself a BursaryViewModel, that card's lookup is returned without checking
    ''' the key. If the relevant lookup list is missing, the result is Nothing. The list is the
    ''' parent collection's when there is a parent, otherwise this record's own.
    ''' </summary>
    Public Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            If Bursary1.HasValue Then
                ' GetType() Is GetType(...) matches the exact type only, so a subclass of
                ' BursaryViewModel falls through to the list search. If ParentCollection or its
                ' card is Nothing, the chain yields Nothing and the test is False.
                If ParentCollection?.ParentRecordCardViewModel?.GetType() Is GetType(BursaryViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is reused while its ID equals the key. Example: Bursary1 = 5 and
                    ' the cache holds ID 3, so the list is scanned and the first entry with ID 5
                    ' is cached. Later reads with Bursary1 still 5 skip the scan.
                    If (m_Bursary1_BursaryLK Is Nothing) OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                        If ParentCollection IsNot Nothing Then
                            ' The scan is linear and stops at the first match, so duplicate IDs in
                            ' the list resolve to the earliest entry.
                            For Each lk In ParentCollection.BursaryLK
                                If lk.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = lk
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lk In BursaryLK
                                If lk.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = lk
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary1_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' The cache is stored even when value is Nothing, but the Bursary1 key changes only
            ' for a non-null lookup whose ID differs. Clearing the lookup therefore leaves
            ' Bursary1 set, and the getter re-resolves from that key.
            m_Bursary1_BursaryLK = value
            ' When Bursary1 is empty, the nullable comparison gives Nothing rather than True. The
            ' HasValue test is what lets a first assignment through.
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso (Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Not Bursary1.HasValue) Then
                Bursary1 = m_Bursary1_BursaryLK.ID
                ' Attached() decides where the change is recorded: on the parent collection when
                ' True, otherwise on this record.
                If Attached() = True Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Design mode gets a fixed placeholder. At run time the null-conditional gives Nothing when no
    ''' bursary resolves.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return Bursary1_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute links this value to the BursaryDsc column of tblBursary with a maximum length
    ''' of 50.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary1_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Bursary1_BursaryDsc", val) = False Then
                Return EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Context in create mode the field is hidden when the description is empty. In Visual
    ''' Basic, Nothing = "" is True, so it is also hidden when no bursary lookup resolves.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("Bursary1_BursaryDsc")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
                        If Bursary1_BursaryDsc = "" Then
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

    <Tortenix.Core.VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' If(...) turns a missing lookup into False, so an unresolved bursary reads as not
                ' archived.
                Return If(Bursary1_BursaryLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Bursary1_Archive", val) = False Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches under Context return True, so the archive flag shows whenever the
    ''' hook answers Context.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("Bursary1_Archive")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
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
    ''' Mirrors Bursary1_BursaryLK but keeps its own cache and key. Both slots share the same lookup
    ''' list and parent-card test, so under a BursaryViewModel parent both slots return the same
    ''' card lookup.
    ''' </summary>
    Public Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Bursary2.HasValue Then
                If ParentCollection?.ParentRecordCardViewModel?.GetType() Is GetType(BursaryViewModel) Then
                    Return CType(ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then
                    Return Nothing
                Else
                    ' The cache is compared with Bursary2, not Bursary1, so the two slots never
                    ' reuse each other's cached entry.
                    If (m_Bursary2_BursaryLK Is Nothing) OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                        If ParentCollection IsNot Nothing Then
                            For Each lk In ParentCollection.BursaryLK
                                If lk.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = lk
                                    Exit For
                                End If
                            Next
                        Else
                            For Each lk In BursaryLK
                                If lk.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = lk
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Bursary2_BursaryLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKBursaryViewModel)
            ' As with the first slot, clearing the lookup leaves Bursary2 unchanged. The HasValue
            ' clause covers the first assignment to an empty key.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso (Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Not Bursary2.HasValue) Then
                Bursary2 = m_Bursary2_BursaryLK.ID
                If Attached() = True Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Bursary2_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return Bursary2_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return Bursary2_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Bursary2_BursaryDsc", val) = False Then
                Return EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hidden in create mode when the second bursary has no description or no resolved lookup,
    ''' using the same Nothing = "" rule as the first slot.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("Bursary2_BursaryDsc")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
                        If Bursary2_BursaryDsc = "" Then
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

    <Tortenix.Core.VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing second bursary lookup reads as not archived.
                Return If(Bursary2_BursaryLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("Bursary2_Archive", val) = False Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("Bursary2_Archive")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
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
    ''' Resolves the VATCode key to a VAT code lookup. Unlike the bursary slots, no HasValue test
    ''' comes first, so resolution is always attempted. The parent-card shortcut, the missing-list
    ''' checks and the cache-then-scan order match the bursary properties.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If ParentCollection?.ParentRecordCardViewModel?.GetType() Is GetType(VATCodeViewModel) Then
                Return CType(ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.VATCodeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso VATCodeLK Is Nothing Then
                Return Nothing
            Else
                ' Example: VATCode = 2 and the cache holds ID 2, so the cache is returned with no
                ' scan. After the key changes to 4, the next read scans for the first entry with
                ' ID 4.
                If (m_VATCode_VATCodeLK Is Nothing) OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    If ParentCollection IsNot Nothing Then
                        For Each lk In ParentCollection.VATCodeLK
                            If lk.ID = VATCode Then
                                m_VATCode_VATCodeLK = lk
                                Exit For
                            End If
                        Next
                    Else
                        For Each lk In VATCodeLK
                            If lk.ID = VATCode Then
                                m_VATCode_VATCodeLK = lk
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VATCode_VATCodeLK
            End If
        End Get
        Set(value As LKVATCodeViewModel)
            ' Unlike the bursary setters, the only condition is an ID difference. Assigning
            ' Nothing updates the cache but leaves VATCode as it was.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                If Attached() = True Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads through VATCode_VATCodeLK, so it gets the same parent-card shortcut and the same
    ''' Nothing result when no lookup list is present.
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return VATCode_VATCodeLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute links this value to the VATCodeDsc column of tblVATCode with a maximum length
    ''' of 30.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                Return VATCode_VATCodeLK?.VATCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("VATCode_VATCodeDsc", val) = False Then
                Return EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Context in create mode an empty or unresolved VAT description hides the field, as with
    ''' the bursary descriptions.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("VATCode_VATCodeDsc")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
                        If VATCode_VATCodeDsc = "" Then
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
    ''' Design mode shows a rate of 1.0. At run time an unresolved lookup gives 0.0 through If(...).
    ''' </summary>
    <Tortenix.Core.VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1.0F
            Else
                Return If(VATCode_VATCodeLK?.VATRate, 0.0F)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("VATCode_VATRate", val) = False Then
                Return EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Under Context in create mode the rate is hidden when it reads 0.0. That covers both a
    ''' missing lookup and a VAT code whose rate is actually zero.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("VATCode_VATRate")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
                        If VATCode_VATRate = 0.0F Then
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

    <Tortenix.Core.VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' An unresolved VAT code reads as not archived.
                Return If(VATCode_VATCodeLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("VATCode_Archive", val) = False Then
                Return EnsembleViewModel.GetTextString("Archive", "Archive")
            Else
                Return val
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("VATCode_Archive")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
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
    ''' Unlike the other lookups, no preloaded list is searched. The record is fetched by
    ''' EnsurePreviousStudyMember_StudyMemberLKLoaded while the key is set and the cache is empty or
    ''' holds another ID. Every read made while that mismatch lasts starts its own task.
    ''' </summary>
    Public Property PreviousStudyMember_StudyMemberLK As LKStudyMemberViewModel
        Get
            If PreviousStudyMember.HasValue Then
                If (m_PreviousStudyMember_StudyMemberLK Is Nothing) OrElse m_PreviousStudyMember_StudyMemberLK.ID <> PreviousStudyMember Then
                    ' The fetch runs on a background task that this getter does not await; the
                    ' value returned below is whatever was cached when the call was made,
                    ' which is Nothing on the first read.
                    ' The cache is assigned from the task once the proxy call completes, so a
                    ' later read returns the fetched record.
                    Task.Run(Function() EnsurePreviousStudyMember_StudyMemberLKLoaded())
                End If

            End If
            ' When PreviousStudyMember is empty, no load starts and the current cache is returned
            ' as is, not Nothing as the bursary getters return.
            Return m_PreviousStudyMember_StudyMemberLK
        End Get
        Set(value As LKStudyMemberViewModel)
            ' Same write-back rule as the bursary setters: a non-null lookup with a different ID,
            ' or an empty key, updates PreviousStudyMember. The change is then flagged on the
            ' collection or on this record.
            m_PreviousStudyMember_StudyMemberLK = value
            If m_PreviousStudyMember_StudyMemberLK IsNot Nothing AndAlso (PreviousStudyMember <> m_PreviousStudyMember_StudyMemberLK.ID OrElse Not PreviousStudyMember.HasValue) Then
                PreviousStudyMember = m_PreviousStudyMember_StudyMemberLK.ID
                If Attached() = True Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property PreviousStudyMember_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' Goes through the getter, so a read here can itself start the background load and
                ' return Nothing until the cache is filled.
                Return PreviousStudyMember_StudyMemberLK?.DisplayName
            End If
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblStudyMember", "Study")>
    Public ReadOnly Property PreviousStudyMember_Study As Guid
        Get
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a fixed placeholder Guid parsed from a literal.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If(...) turns a missing lookup into Guid.Empty, so callers cannot tell a missing
                ' record from one whose Study is empty.
                Return If(PreviousStudyMember_StudyMemberLK?.Study, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Study_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PreviousStudyMember_Study", val) = False Then
                Return EnsembleViewModel.GetTextString("Study", "Study")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both view-mode branches under Context return True, so the previous study shows whenever the
    ''' hook answers Context.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Study_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("PreviousStudyMember_Study")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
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
    ''' The attribute links this value to the PupilID column of tblStudyMember. It reads through the
    ''' same asynchronously filled cache as the Study value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblStudyMember", "PupilID")>
    Public ReadOnly Property PreviousStudyMember_PupilID As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing or not-yet-loaded previous record yields Guid.Empty.
                Return If(PreviousStudyMember_StudyMemberLK?.PupilID, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_PupilID_Label As String
        Get
            Dim val As String = ""
            If UserGetLabelDsc("PreviousStudyMember_PupilID", val) = False Then
                Return EnsembleViewModel.GetTextString("PupilID", "Pupil ID")
            Else
                Return val
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared visibility pattern, and Context shows the pupil ID in create and other
    ''' view modes alike.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_PupilID_Visible As Boolean
        Get
            Dim userCheck = UserCodeCheckVisibility("PreviousStudyMember_PupilID")
            Select Case userCheck
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Visible
                    Return True
                Case CheckVisibilityEnum.Context
                    If ViewMode = ViewModeEnum.Create Then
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


End Class
