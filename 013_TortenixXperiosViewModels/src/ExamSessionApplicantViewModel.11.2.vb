' Exposes the debtor's display name, account number and status as read-only view-model properties,
' each read through Debtor_DebtorLK. Label, formatted and visibility companions first ask a user
' hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and fall back to built-in
' rules only when the hook declines or answers Default. In design mode the value getters return
' fixed placeholder text instead of reading Debtor_DebtorLK. The whole class body is compiled only
' when xpdoNoXPOBJECTDef is not defined.
#If Not xpdoNoXPOBJECTDef Then
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

#Region "Booker_Archive Property"

#End Region
#Region "Booker_ArchivedDate Property"
#End Region
#Region "Booker_AnonymisedDate Property"



#End Region
#Region "Booker_UserArchive Property"


#End Region
#Region "Booker_DebtorArchive Property"


#End Region
#Region "Booker_SchoolArchive Property"


#End Region
#Region "Booker_CentreArchive Property"


#End Region
#Region "Booker_TeacherArchive Property"


#End Region
#Region "Booker_BookerArchive Property"


#End Region
#Region "Booker_PupilArchive Property"


#End Region
#Region "Booker_RepairerArchive Property"


#End Region
#Region "Booker_CustomerArchive Property"


#End Region
#Region "Booker_AccountNo Property"


#End Region
#Region "Booker_CustomerNo Property"


#End Region
#Region "Debtor_DisplayName Property"
    Public ReadOnly Property Debtor_DisplayName As String
        Get
            ' Design mode short-circuits before the lookup is touched, so the placeholder is shown
            ' even when no debtor is loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            End If
            ' The null-conditional gives Nothing rather than throwing when Debtor_DebtorLK is
            ' Nothing.
            Return Debtor_DebtorLK?.DisplayName
        End Get
    End Property
#End Region
#Region "Debtor_AccountNo Property"
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(AccountNo Value)"
            End If
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label() As String
        Get
            Dim dsc As String = ""
            ' When the hook returns True, dsc is returned as the hook left it. Otherwise the
            ' language string under key "AccountNo" is used, with "Account No" as the fallback
            ' text.
            If UserGetLabelDsc("Debtor_AccountNo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    ' Only View mode can hide the field by default. Every other mode falls through
                    ' to True.
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' VB treats Nothing = "" as True, so a missing debtor or an empty
                            ' account number hides the field in View mode.
                            If Debtor_AccountNo = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            ' Reached only when the hook returns a value other than No, Yes or Default.
            Return False
        End Get
    End Property
#End Region
#Region "Debtor_DebtorStatus Property"
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' "C" is one of the codes that Debtor_DebtorStatus_Formatted maps, so the design
                ' view shows "Closed".
                Return "C"
            End If
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted() As String
        Get
            Dim ret As String = ""
            ' A True result from the hook keeps its text in ret, and the built-in mapping below is
            ' skipped.
            If UserGetFormattedValue("Debtor_DebtorStatus", ret) = False Then
                If Debtor_DebtorStatus Is Nothing Then
                    ret = ""
                Else
                    ' Maps the one-character code to a word. For example "H" gives "Held", while
                    ' an unlisted code such as "X" falls to Case Else and gives "".
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            ret = "Closed"
                        Case "H"
                            ret = "Held"
                        Case "N"
                            ret = "Normal"
                        Case Else
                            ret = ""
                    End Select
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Select Case ViewMode
                        Case ViewModeEnum.View

                            ' As with the account number, a Nothing or empty status hides the
                            ' field, but only in View mode.
                            If Debtor_DebtorStatus = "" Then
                                Return False
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the field-level check, Default here returns True in every view mode, because there is
    ''' no value to test for a single status option.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
            End Select
            ' Any hook result outside the three enum cases hides the option.
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible() As Boolean
        Get
            ' Uses its own key, "Debtor_DebtorStatus_Normal", so the hook can hide the Normal
            ' option on its own while Closed and Held stay visible.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case CheckVisibilityEnum.No
                    Return False
                Case CheckVisibilityEnum.Yes
                    Return True
                Case CheckVisibilityEnum.Default
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region
End Class
#End If
