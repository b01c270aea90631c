' Exposes, on the exam-session applicant view model, read-only fields taken from a linked discount
' code record and from the lookup items behind Bursary1, Bursary2 and VATCode. Each field comes
' with a label and a visibility flag for a data-entry screen. The three lookup properties find
' their item from the parent record card, the parent collection's list or the model's own list,
' and cache it in a backing field. The value properties read through those lookups, so a missing
' item gives Nothing, False or 0. Design mode makes each value property return fixed literals
' without touching any lookup.
Option Strict Off
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models
Imports System.Data.SqlClient


Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Virtual Properties"

    ''' <summary>
    ''' The VSEditor attribute carries the table name tblDiscountCode and the column
    ''' ActivitySection. In design mode a GUID parsed from a literal is returned. At run time the
    ''' null-conditional read gives Nothing when DiscountCodeID_DiscountCodeLK is Nothing, so
    ''' callers must test HasValue before using the value.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivitySection")>
    Public ReadOnly Property DiscountCodeID_ActivitySection As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.ActivitySection
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc receives the property name and e. When it returns True, e is returned as
    ''' that call left it. Otherwise GetTextString supplies the text for key ActivitySection, with
    ''' "Activity Section" passed as the fallback argument.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID_ActivitySection", e) Then
                e = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            End If
            Return e
        End Get
    End Property

    ''' <summary>
    ''' Visibility mapping shared by every _Visible property in this class. useBaseSetting hides the
    ''' field and useUserSetting shows it. useAutoSetting shows it in any mode other than Browse; in
    ''' Browse it depends on the value. An enum result not listed here falls out of the Select to
    ''' the default False.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivitySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivitySection")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' In Browse mode a discount code without an ActivitySection, or no
                        ' resolved discount code at all, gives no value, so the field is hidden
                        ' rather than shown blank. The same record outside Browse mode returns
                        ' True.
                        If Not Me.DiscountCodeID_ActivitySection.HasValue Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ActivitySection, for the ActivityLevel column of tblDiscountCode. Design
    ''' mode returns the parsed literal GUID; otherwise the result is Nothing whenever the discount
    ''' code lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ActivityLevel")>
    Public ReadOnly Property DiscountCodeID_ActivityLevel As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.ActivityLevel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to text key ActivityLevel with default "Activity Level" when UserGetLabelDsc
    ''' returns False for "DiscountCodeID_ActivityLevel".
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_ActivityLevel_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID_ActivityLevel", e) Then
                e = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ActivityLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ActivityLevel")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' The Browse test calls the ActivityLevel getter again, so it goes back
                        ' through the discount code lookup on each evaluation of this flag.
                        If Not Me.DiscountCodeID_ActivityLevel.HasValue Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the Audition column of the linked discount code. It is Nothing when no discount code
    ''' is resolved, and the design-mode literal GUID otherwise in the designer.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Audition")>
    Public ReadOnly Property DiscountCodeID_Audition As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.Audition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Key and default text are both "Audition"; a user-defined label for "DiscountCodeID_Audition"
    ''' takes precedence.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID_Audition_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID_Audition", e) Then
                e = EnsembleViewModel.GetTextString("Audition", "Audition")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Audition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Audition")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' In Browse mode a discount code with no Audition value hides this field;
                        ' for example HasValue False returns False here, while Edit-style modes
                        ' still return True.
                        If Not Me.DiscountCodeID_Audition.HasValue Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the ExamSession column of the linked discount code, with the same design-mode literal
    ''' and the same Nothing result for an unresolved code.
    ''' </summary>
    <VSEditor("tblDiscountCode", "ExamSession")>
    Public ReadOnly Property DiscountCodeID_ExamSession As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.ExamSession
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID_ExamSession", e) Then
                ' The fallback text for the ExamSession key is "Exam Session", used only when no
                ' user label is found.
                e = EnsembleViewModel.GetTextString("ExamSession", "Exam Session")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_ExamSession_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_ExamSession")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Hidden while browsing when the discount code has no ExamSession, so
                        ' browse screens omit empty session links.
                        If Not Me.DiscountCodeID_ExamSession.HasValue Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the EventID column of the linked discount code; Nothing when the lookup is Nothing.
    ''' </summary>
    <VSEditor("tblDiscountCode", "EventID")>
    Public ReadOnly Property DiscountCodeID_EventID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.DiscountCodeID_DiscountCodeLK?.EventID
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID_EventID", e) Then
                ' The fallback for the EventID key is "Event ID".
                e = EnsembleViewModel.GetTextString("EventID", "Event ID")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_EventID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_EventID")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' As with the other GUID fields, Browse mode hides the field when no
                        ' EventID value is present.
                        If Not Me.DiscountCodeID_EventID.HasValue Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive is a plain Boolean, so If(..., False) turns a missing discount code into False. A
    ''' code that is not archived and a code that is absent therefore look the same through this
    ''' property.
    ''' </summary>
    <VSEditor("tblDiscountCode", "Archive")>
    Public ReadOnly Property DiscountCodeID_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Me.DiscountCodeID_DiscountCodeLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("DiscountCodeID_Archive", e) Then
                e = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("DiscountCodeID_Archive")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    ' For Archive, the auto setting returns True in Browse and in every other
                    ' mode, because a Boolean has no empty state. Only useBaseSetting or an
                    ' unlisted enum result hides it.
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Resolves the bursary item for Bursary1, checking in order. An unset Bursary1 gives Nothing.
    ''' Next comes the parent record card, then a missing list, where a parent collection without
    ''' BursaryLK, or no collection and no own BursaryLK, gives Nothing. Only after these does the
    ''' cached search run.
    ''' </summary>
    Property Bursary1_BursaryLK As LKBursaryViewModel
        Get
            If Bursary1 IsNot Nothing Then
                ' GetType Is GetType(BursaryViewModel) matches only that exact type, not
                ' subclasses. When it matches, the card's own LKBursaryViewModel is returned
                ' whatever ID Bursary1 holds, and the cache is not touched.
                If Me.ParentCollection?.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(BursaryViewModel) Then
                    Return CType(Me.ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                    Return Nothing
                Else

                    ' The cached item is reused only while its ID still equals Bursary1. If no
                    ' item in the list matches, the cache is left empty and Nothing is returned.
                    If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then
                        m_Bursary1_BursaryLK = Nothing
                        If Me.ParentCollection IsNot Nothing Then
                            ' When a ParentCollection exists, its shared BursaryLK list is
                            ' searched and the model's own list is ignored. The scan is linear and
                            ' stops at the first match, so duplicate IDs resolve to the earliest
                            ' item. Example: Bursary1 changes from A to B, the cached item's ID
                            ' differs, and the list is scanned again. B is found and cached, and
                            ' later reads return it without scanning.
                            For Each s In Me.ParentCollection.BursaryLK
                                If s.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = s
                                    Exit For
                                End If
                            Next
                        Else
                            For Each s In Me.BursaryLK
                                If s.ID = Bursary1 Then
                                    m_Bursary1_BursaryLK = s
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
            ' The setter stores value even when it is Nothing. Passing Nothing clears the cache
            ' but leaves Bursary1 as it was, so the next read searches again by the existing ID.
            m_Bursary1_BursaryLK = value
            ' The ID is copied only when it differs from Bursary1. The Is Nothing test is needed
            ' because comparing an unset nullable with <> gives Nothing rather than True. Setting
            ' an item with the same ID marks nothing as modified.
            If m_Bursary1_BursaryLK IsNot Nothing AndAlso (Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing) Then
                Bursary1 = m_Bursary1_BursaryLK.ID
                ' When Attached, the dirty flag goes on the parent collection; otherwise it goes
                ' on this model itself.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Design mode returns a literal; at run time the result is Nothing when Bursary1_BursaryLK
    ''' resolves to Nothing.
    ''' </summary>
    Public ReadOnly Property Bursary1_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                Return Me.Bursary1_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblBursary, column BursaryDsc, with MaxLength 50; the value is read
    ''' through the resolved Bursary1 item.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Return Me.Bursary1_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("Bursary1_BursaryDsc", e) Then
                ' Both bursary description labels fall back to the same key BursaryDsc and default
                ' text "Bursary", so only a user label can tell them apart.
                e = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' VB string equality treats Nothing as equal to "", so in Browse mode an
                        ' unresolved bursary hides the description just like an empty one.
                        If Me.Bursary1_BursaryDsc = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A missing Bursary1 item gives False, the same as a bursary that is not archived.
    ''' </summary>
    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary1_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(Me.Bursary1_BursaryLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("Bursary1_Archive", e) Then
                e = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_Archive")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    ' Both branches return True, so under the auto setting the archive flag is
                    ' always shown.
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Bursary1_BursaryLK, using Bursary2 and its own cache field. Both slots search the
    ''' same BursaryLK list, so they can resolve to the same item. When the parent record card is
    ''' exactly a BursaryViewModel, both slots return that card's item.
    ''' </summary>
    Property Bursary2_BursaryLK As LKBursaryViewModel
        Get
            If Bursary2 IsNot Nothing Then
                If Me.ParentCollection?.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(BursaryViewModel) Then
                    Return CType(Me.ParentCollection.ParentRecordCardViewModel, BursaryViewModel).LKBursaryViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.BursaryLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.BursaryLK Is Nothing Then
                    Return Nothing
                Else

                    ' The Bursary2 cache is reused only while its ID equals Bursary2. Otherwise it
                    ' is cleared and refilled by the scan, or left Nothing if no item matches.
                    If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then
                        m_Bursary2_BursaryLK = Nothing
                        If Me.ParentCollection IsNot Nothing Then
                            For Each s In Me.ParentCollection.BursaryLK
                                If s.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = s
                                    Exit For
                                End If
                            Next
                        Else
                            For Each s In Me.BursaryLK
                                If s.ID = Bursary2 Then
                                    m_Bursary2_BursaryLK = s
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
            ' Same setter rules as Bursary1: Nothing only clears the cache, and a new item writes
            ' its ID into Bursary2 and marks the collection or model as modified only when the ID
            ' changes or Bursary2 was unset.
            m_Bursary2_BursaryLK = value
            If m_Bursary2_BursaryLK IsNot Nothing AndAlso (Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing) Then
                Bursary2 = m_Bursary2_BursaryLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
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
                ' Resolves through Bursary2_BursaryLK, so this property is Nothing whenever
                ' Bursary2 is unset or not found.
                Return Me.Bursary2_BursaryLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                ' The value is read from the Bursary2 item; the attribute gives the same table,
                ' column and 50-character limit as the Bursary1 description.
                Return Me.Bursary2_BursaryLK?.BursaryDsc
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("Bursary2_BursaryDsc", e) Then
                e = EnsembleViewModel.GetTextString("BursaryDsc", "Bursary")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' Nothing and "" both hide the second bursary description while browsing.
                        If Me.Bursary2_BursaryDsc = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    <VSEditor("tblBursary", "Archive")>
    Public ReadOnly Property Bursary2_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing Bursary2 item gives False.
                Return If(Me.Bursary2_BursaryLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("Bursary2_Archive", e) Then
                e = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property Bursary2_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2_Archive")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    ' Auto visibility is True in both branches, as for the other Archive flags.
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the bursary lookups, the chain starts with the parent record card test and has no
    ''' check on VATCode first. The card must be exactly a VATCodeViewModel, and then its
    ''' LKVATCodeViewModel is returned directly.
    ''' </summary>
    Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If Me.ParentCollection?.ParentRecordCardViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentRecordCardViewModel.GetType() Is GetType(VATCodeViewModel) Then
                Return CType(Me.ParentCollection.ParentRecordCardViewModel, VATCodeViewModel).LKVATCodeViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.VATCodeLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.VATCodeLK Is Nothing Then
                Return Nothing
            Else

                ' The cached VAT item is reused while its ID equals VATCode. If nothing in the
                ' list matches, the cache is left empty and Nothing is returned.
                If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    m_VATCode_VATCodeLK = Nothing
                    If Me.ParentCollection IsNot Nothing Then
                        ' The parent collection's VATCodeLK list is searched in preference to the
                        ' model's own list. The first item whose ID equals VATCode is cached and
                        ' returned on later reads until VATCode changes.
                        For Each s In Me.ParentCollection.VATCodeLK
                            If s.ID = VATCode Then
                                m_VATCode_VATCodeLK = s
                                Exit For
                            End If
                        Next
                    Else
                        For Each s In Me.VATCodeLK
                            If s.ID = VATCode Then
                                m_VATCode_VATCodeLK = s
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_VATCode_VATCodeLK
            End If
        End Get
        Set(value As LKVATCodeViewModel)
            ' Nothing clears the cache without changing VATCode. A non-Nothing item whose ID
            ' differs from VATCode is copied into it, and the collection or the model is marked
            ' modified depending on Attached.
            m_VATCode_VATCodeLK = value
            If m_VATCode_VATCodeLK IsNot Nothing AndAlso VATCode <> m_VATCode_VATCodeLK.ID Then
                VATCode = m_VATCode_VATCodeLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property VATCode_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' The result is Nothing when the VAT lookup resolves to Nothing.
                Return Me.VATCode_VATCodeLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblVATCode, column VATCodeDsc, with MaxLength 30.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                Return Me.VATCode_VATCodeLK?.VATCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("VATCode_VATCodeDsc", e) Then
                ' The fallback key is VATCodeDsc with default text "VATCode".
                e = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' In Browse mode an empty or unresolved VAT description hides the field,
                        ' because Nothing compares equal to "".
                        If Me.VATCode_VATCodeDsc = "" Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VATRate is a Single. Design mode returns 1, and a missing VAT item gives 0 through If(...,
    ''' 0).
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                Return If(Me.VATCode_VATCodeLK?.VATRate, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("VATCode_VATRate", e) Then
                e = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        ' In Browse mode a rate of 0 hides the field, so a VAT code whose rate
                        ' really is 0 looks the same as no VAT code. For example, a rate of 20
                        ' returns True and a rate of 0 returns False; outside Browse both return
                        ' True.
                        If Me.VATCode_VATRate = 0 Then
                            Return False
                        End If
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' A missing VAT item gives False, the same as a VAT code that is not archived.
                Return If(Me.VATCode_VATCodeLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim e As String = ""
            If Not Me.UserGetLabelDsc("VATCode_Archive", e) Then
                e = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return e
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
                Case CheckVisibilityEnum.useBaseSetting
                    Return False
                Case CheckVisibilityEnum.useUserSetting
                    Return True
                Case CheckVisibilityEnum.useAutoSetting
                    ' The auto setting shows the VAT archive flag in Browse and in every other
                    ' mode.
                    If Me.ViewMode = ViewModeEnum.Browse Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            'Default Action
            Return False
        End Get
    End Property

#End Region

End Class
