' Extends the group record card view model with read-only properties that expose fields of the
' group's linked VAT code and teacher lookup entries. Each field has a label and a visibility
' flag, and the dates and the contract basis also have a formatted text. Two cached lookup
' properties resolve VATCode against VATCodeLK and TeacherID against TeacherLK, and the VATCode_
' and TeacherID_ field properties read through them, so an empty or unmatched ID gives an empty
' result. Labels and formatted text first ask a user hook and fall back to built-in text.
' Visibility first asks UserCodeCheckVisibility, then depends on ViewMode and on whether the value
' is present.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of Models.GroupModel)

#Region "Enumerations"


#End Region 'Enumerations

#Region "Private Fields"
#End Region 'Private Fields

#Region "Public Properties"

    ''' <summary>
    ''' Hide or Show from UserCodeCheckVisibility is final. Under UseDefault both ViewMode branches
    ''' return True, so the field shows in every mode. Only a check result outside the three cases
    ''' reaches the closing False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Resolves the group's VATCode to its entry in the VATCodeLK list and keeps that entry in
    ''' m_VATCode_VATCodeLK, so the VATCode_ properties below don't rescan the list on every read.
    ''' Setting it copies the chosen entry's ID back into VATCode.
    ''' </summary>
    Public Property VATCode_VATCodeLK As LKVATCodeViewModel
        Get
            If Not VATCode Is Nothing Then
                ' With no lookup list loaded the result is Nothing, but the cached entry is left
                ' as it is and may be reused once a list is present again.
                If VATCodeLK Is Nothing Then Return Nothing
                ' The cache is reused only while its ID still equals VATCode. If VATCode changes
                ' elsewhere, for example from 3 to 5, the cached entry with ID 3 fails this test
                ' and the list is scanned again for ID 5.
                If m_VATCode_VATCodeLK Is Nothing OrElse m_VATCode_VATCodeLK.ID <> VATCode Then
                    ' Cleared before the scan so that, when no entry carries the ID, the getter
                    ' returns Nothing rather than the previously cached entry.
                    m_VATCode_VATCodeLK = Nothing
                    ' Linear scan that stops at the first match, so with duplicate IDs the
                    ' earliest entry in the list wins.
                    For Each lk As LKVATCodeViewModel In VATCodeLK
                        If lk.ID = VATCode Then
                            m_VATCode_VATCodeLK = lk
                            Exit For
                        End If
                    Next
                End If
                ' Nothing here means VATCode holds an ID that no loaded entry matches.
                Return m_VATCode_VATCodeLK
            End If
            ' An empty VATCode means no linked entry, whatever the cache still holds.
            Return Nothing
        End Get
        Set(ByVal value As LKVATCodeViewModel)
            ' The field is replaced even when value is Nothing. Assigning Nothing leaves VATCode
            ' as it was, and the next read rebuilds the cache from VATCode.
            m_VATCode_VATCodeLK = value
            ' The Is Nothing test covers an empty VATCode, where the inequality alone does not
            ' yield True, so a first selection is still copied in. Re-selecting the entry that
            ' already matches VATCode skips the write.
            If Not m_VATCode_VATCodeLK Is Nothing AndAlso (VATCode <> m_VATCode_VATCodeLK.ID OrElse VATCode Is Nothing) Then
                VATCode = m_VATCode_VATCodeLK.ID
                ' Modified is raised only when the stored ID actually changes, not on every
                ' assignment.
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Display text of the linked VAT code entry. It is Nothing when VATCode is empty, the list is
    ''' not loaded, or no entry matches.
    ''' </summary>
    Public ReadOnly Property VATCode_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder before any lookup is touched. The other
            ' field properties use the same early return.
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            If VATCode_VATCodeLK Is Nothing Then Return Nothing
            Return VATCode_VATCodeLK.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The value lives on the linked VAT code entry, not on the group, so it changes only when
    ''' VATCode or the lookup list changes.
    ''' </summary>
    <VSEditor("tblVATCode", "VATCodeDsc", maxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(VATCodeDsc Value)"
            If VATCode_VATCodeLK Is Nothing Then Return Nothing
            Return VATCode_VATCodeLK.VATCodeDsc
        End Get
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc takes priority; that call fills lt by reference and returns
    ''' True when it supplies one. Otherwise the text comes from EnsembleViewModel.GetTextString
    ''' with the key and text shown.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim lt As String = ""
            ' lt starts as "" so that it still holds a string if the hook returns False without
            ' assigning it.
            If Not UserGetLabelDsc("VATCode_VATCodeDsc", lt) Then
                lt = EnsembleViewModel.GetTextString("VATCodeDsc", "VATCode")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility has the first say: Hide and Show are final. Under UseDefault, View
    ''' and Edit show the description only when it is non-empty, while any other mode shows it even
    ''' when empty. For example, Edit mode with no VAT code linked gives False.
    ''' </summary>
    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode_VATCodeDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            ' In Visual Basic a Nothing string compares equal to "", so a missing
                            ' lookup entry counts as empty here.
                            If Not VATCode_VATCodeDsc = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            ' Reached when UseDefault in View or Edit finds no value, or when the check returns a
            ' result outside the three cases.
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' Rate of the linked VAT code entry. It is 0 when no entry is linked and 1 in design mode.
    ''' </summary>
    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Single
        Get
            If Bootstrapper.isDesignMode Then Return 1
            If VATCode_VATCodeLK Is Nothing Then Return 0
            Return VATCode_VATCodeLK.VATRate
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim lt As String = ""
            ' Unlike the description label, both arguments of the fallback call are VATRate.
            If Not UserGetLabelDsc("VATCode_VATRate", lt) Then
                lt = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' A rate of 0 counts as absent. In View or Edit, a zero rate and an unlinked VAT code both
    ''' hide the field, while other modes show it.
    ''' </summary>
    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode_VATRate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If VATCode_VATRate <> 0 Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' Return Nothing in a Boolean property yields False, so design mode and an unlinked VAT code
    ''' both report False.
    ''' </summary>
    <VSEditor("tblVATCode", "Archive")>
    Public ReadOnly Property VATCode_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            If VATCode_VATCodeLK Is Nothing Then Return Nothing
            Return VATCode_VATCodeLK.Archive
        End Get
    End Property
    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("VATCode_Archive", lt) Then
                lt = EnsembleViewModel.GetTextString("Archive", "Archive")
            End If
            Return lt
        End Get
    End Property


    ''' <summary>
    ''' Under UseDefault the only case is Case Else, so every ViewMode shows the flag whether or not
    ''' a VAT code is linked.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode_Archive))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' Works like VATCode_VATCodeLK: it resolves TeacherID against TeacherLK and caches the match
    ''' in m_TeacherID_TeacherLK. Each TeacherID_ field property below reads through it, so one scan
    ''' serves them all until TeacherID changes.
    ''' </summary>
    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            If Not TeacherID Is Nothing Then
                If TeacherLK Is Nothing Then Return Nothing
                ' Rescans when nothing is cached or the cached ID differs from TeacherID. A
                ' TeacherID that no entry matches yields Nothing, because the cache is cleared
                ' before the scan.
                If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                    m_TeacherID_TeacherLK = Nothing
                    For Each lk As LKTeacherViewModel In TeacherLK
                        If lk.ID = TeacherID Then
                            m_TeacherID_TeacherLK = lk
                            Exit For
                        End If
                    Next
                End If
                Return m_TeacherID_TeacherLK
            End If
            Return Nothing
        End Get
        Set(ByVal value As LKTeacherViewModel)
            ' As with the VAT code, assigning Nothing clears only the cache, and TeacherID stays
            ' as it was.
            m_TeacherID_TeacherLK = value
            ' TeacherID and Modified change only when the selected entry's ID differs from
            ' TeacherID or TeacherID is empty.
            If Not m_TeacherID_TeacherLK Is Nothing AndAlso (TeacherID <> m_TeacherID_TeacherLK.ID OrElse TeacherID Is Nothing) Then
                TeacherID = m_TeacherID_TeacherLK.ID
                Modified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing when TeacherID is empty, TeacherLK is not loaded, or no entry matches.
    ''' </summary>
    Public ReadOnly Property TeacherID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.DisplayName
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property TeacherID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.LastName
        End Get
    End Property
    ''' <summary>
    ''' The last-name label uses the key LastName, with Last Name as the fallback text.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_LastName", lt) Then
                lt = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Follows the description rule: in View or Edit the last name shows only when it is non-empty,
    ''' and other modes always show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_LastName))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_LastName = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so an unlinked teacher gives an empty date rather than a default date value.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            If Bootstrapper.isDesignMode Then Return #1/1/2000#
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.DateStarted
        End Get
    End Property

    ''' <summary>
    ''' A text from UserGetFormattedValue wins. Otherwise the date is written as a two-digit day,
    ''' the abbreviated month name and a two-digit year, and an empty date gives "" rather than
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim lt As String = ""
            If Not UserGetFormattedValue("TeacherID_DateStarted", lt) Then
                If Not TeacherID_DateStarted Is Nothing Then
                    ' CurrentUICulture, not CurrentCulture, supplies the month name, so the text
                    ' follows the display language.
                    lt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
                End If
            End If
            Return lt
        End Get
    End Property


    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_DateStarted", lt) Then
                lt = EnsembleViewModel.GetTextString("DateStarted", "Date Started")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' In View or Edit the start date shows only when it has a value; other modes show it
    ''' regardless.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DateStarted))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_DateStarted Is Nothing Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            If Bootstrapper.isDesignMode Then Return #1/1/2000#
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.DateFinished
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the start date: user text first, then dd-MMM-yy in the UI culture, and "" when
    ''' there is no finish date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim lt As String = ""
            If Not UserGetFormattedValue("TeacherID_DateFinished", lt) Then
                If Not TeacherID_DateFinished Is Nothing Then
                    lt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
                End If
            End If
            Return lt
        End Get
    End Property


    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_DateFinished", lt) Then
                lt = EnsembleViewModel.GetTextString("DateFinished", "Date Finished")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' A linked teacher without a finish date hides this field in View and Edit, just as an
    ''' unlinked teacher does.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DateFinished))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_DateFinished Is Nothing Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' The pay reference is a string, so an unlinked teacher gives Nothing, which later visibility
    ''' checks treat as empty.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PayReference Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.PayReference
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_PayReference", lt) Then
                lt = EnsembleViewModel.GetTextString("PayReference", "Pay Reference")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' In View or Edit the pay reference shows only when non-empty, Nothing included as empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_PayReference))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_PayReference = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' Return Nothing in an Integer property yields 0, so design mode and an unlinked teacher both
    ''' give 0 here.
    ''' </summary>
    <VSEditor("tblTeacher", "ContractBasis")>
    Public ReadOnly Property TeacherID_ContractBasis As Integer
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.ContractBasis
        End Get
    End Property


    ''' <summary>
    ''' Maps the stored code to text. For example, 1 gives "Contract" and 2 gives "Sub Contract",
    ''' while any code outside 0 to 2 gives "". A text from UserGetFormattedValue skips the mapping
    ''' entirely.
    ''' </summary>
    Public ReadOnly Property TeacherID_ContractBasis_Formatted As String
        Get
            Dim lt As String = ""
            If Not UserGetFormattedValue("TeacherID_ContractBasis", lt) Then
                Select Case TeacherID_ContractBasis
                    Case 0
                        lt = "Claims"
                    Case 1
                        lt = "Contract"
                    Case 2
                        lt = "Sub Contract"
                    Case Else
                        lt = ""
                End Select
            End If
            Return lt
        End Get
    End Property

    Public ReadOnly Property TeacherID_ContractBasis_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_ContractBasis", lt) Then
                lt = EnsembleViewModel.GetTextString("ContractBasis", "Contract Basis")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Tests the raw code, not its text. In View or Edit a code of 0 hides the field, and an
    ''' unlinked teacher also yields 0; codes 1 and 2 show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_ContractBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_ContractBasis))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_ContractBasis = 0 Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property


    ''' <summary>
    ''' False both in design mode and for an unlinked teacher, since Nothing converts to False.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return Nothing
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.QualifiedTeacher
        End Get
    End Property


    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_QualifiedTeacher", lt) Then
                lt = EnsembleViewModel.GetTextString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Under UseDefault both branches return True. The field hides only on a Hide result or a check
    ''' result outside the three cases.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_QualifiedTeacher))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property
    ''' <summary>
    ''' Read from the linked teacher entry as it stands, with no trimming or formatting.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", maxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DfEENo Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.DfEENo
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_DfEENo", lt) Then
                ' The fallback text passed here is "Df EENo", which is what appears when no user
                ' label is supplied.
                lt = EnsembleViewModel.GetTextString("DfEENo", "Df EENo")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View or Edit when the linked value is empty or Nothing, and shown in any other
    ''' mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_DfEENo))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_DfEENo = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property


    ''' <summary>
    ''' Nothing when no teacher is linked, so the visibility test below treats that case as empty.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", maxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.isDesignMode Then Return "(TravelBase Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.TravelBase
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_TravelBase", lt) Then
                lt = EnsembleViewModel.GetTextString("TravelBase", "Travel Base")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' In View or Edit, both an empty travel base and an unlinked teacher hide the field.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_TravelBase))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_TravelBase = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property


    ''' <summary>
    ''' Like the other code strings, this passes the linked entry's value through unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "StdPayCode", maxLength:=10)>
    Public ReadOnly Property TeacherID_StdPayCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(StdPayCode Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.StdPayCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_StdPayCode_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_StdPayCode", lt) Then
                lt = EnsembleViewModel.GetTextString("StdPayCode", "Std Pay Code")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Shown in View or Edit only when the standard pay code is non-empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_StdPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_StdPayCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_StdPayCode = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property


    ''' <summary>
    ''' Read from the same cached teacher entry as the other pay codes, so all of them change
    ''' together when TeacherID changes.
    ''' </summary>
    <VSEditor("tblTeacher", "BackPayCode", maxLength:=10)>
    Public ReadOnly Property TeacherID_BackPayCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(BackPayCode Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.BackPayCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_BackPayCode_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_BackPayCode", lt) Then
                lt = EnsembleViewModel.GetTextString("BackPayCode", "Back Pay Code")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Shown in View or Edit only when the back pay code is non-empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_BackPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_BackPayCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_BackPayCode = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' Nothing when no teacher is linked.
    ''' </summary>
    <VSEditor("tblTeacher", "SickPayCode", maxLength:=10)>
    Public ReadOnly Property TeacherID_SickPayCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SickPayCode Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.SickPayCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_SickPayCode_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_SickPayCode", lt) Then
                lt = EnsembleViewModel.GetTextString("SickPayCode", "Sick Pay Code")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Shown in View or Edit only when the sick pay code is non-empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_SickPayCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_SickPayCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_SickPayCode = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property


    ''' <summary>
    ''' Nothing when no teacher is linked or TeacherLK is not loaded.
    ''' </summary>
    <VSEditor("tblTeacher", "ExpensesCode", maxLength:=10)>
    Public ReadOnly Property TeacherID_ExpensesCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ExpensesCode Value)"
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.ExpensesCode
        End Get
    End Property
    Public ReadOnly Property TeacherID_ExpensesCode_Label As String
        Get
            Dim lt As String = ""
            If Not UserGetLabelDsc("TeacherID_ExpensesCode", lt) Then
                lt = EnsembleViewModel.GetTextString("ExpensesCode", "Expenses Code")
            End If
            Return lt
        End Get
    End Property

    ''' <summary>
    ''' Shown in View or Edit only when the expenses code is non-empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_ExpensesCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_ExpensesCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_ExpensesCode = "" Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid that is Nothing when no teacher is linked. It exposes the raw ID, not a
    ''' description.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TeacherID_TeacherLK Is Nothing Then Return Nothing
            Return TeacherID_TeacherLK.Area
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim lt As String = ""
            ' As with the other labels, a user label wins over the fallback text.
            If Not UserGetLabelDsc("TeacherID_Area", lt) Then
                lt = EnsembleViewModel.GetTextString("Area", "Area")
            End If
            Return lt
        End Get
    End Property


    ''' <summary>
    ''' In View or Edit the field shows only when an area ID is present; the raw ID is tested, not
    ''' any text for it.
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TeacherID_Area))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Select Case ViewMode
                        Case ViewModeEnum.View, ViewModeEnum.Edit
                            If Not TeacherID_Area Is Nothing Then
                                Return True
                            End If
                        Case Else
                            Return True

                    End Select
            End Select
            Return False  'set for the user
        End Get
    End Property

#End Region 'Public Properties

#Region "Public Methods"

#End Region 'Public Methods

#Region "Protected Methods"

#End Region 'Protected Methods

End Class
