' Exposes debtor fields for display on the study member view, each field as a group of read-only
' properties. The raw value comes from the Debtor_DebtorLK lookup object, or from a fixed
' placeholder in design mode. A label property takes a user override first and falls back to a
' language string. The visibility properties apply a user check first and then a default rule that
' depends on ViewMode. The formatted property turns a stored code into readable text.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel


#Region "Fields"
    ''' <summary>
    ''' A user result of no or yes always wins. On def, VIEW mode hides the date when it has no
    ''' value, and every other mode shows it. Any other result hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DebtAllowanceDate"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    If (Me.ViewMode = ViewModeEnum.VIEW) Then
                        If (Not Debtor_DebtAllowanceDate.HasValue) Then
                            Return (False)
                        Else
                            Return (True)
                        End If
                    Else
                        Return (True)
                    End If
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Binds the property to the DebtAllowanceNotes column of tblDebtor and caps its length at 4000
    ''' characters.
    ''' </summary>
    <VSEditor("tblDebtor",
    "DebtAllowanceNotes",
    MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' In design mode there is no loaded debtor, so a placeholder string is returned for
            ' the designer to show.
            If (Bootstrapper.IsDesignMode) Then
                Return ("(DebtAllowanceNotes Value)")
            Else
                ' If Debtor_DebtorLK is Nothing, the null-conditional operator returns Nothing
                ' instead of throwing.
                Return (Me.Debtor_DebtorLK?.DebtAllowanceNotes)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result As String = ""
            ' When a user label exists, UserGetLabelDsc fills result and returns True. Otherwise
            ' the language string is used, with the English text as its default.
            If (Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", result)) Then
                result = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case (UserCodeCheckVisibility("Debtor_DebtAllowanceNotes"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Select Case (Me.ViewMode)
                        Case ViewModeEnum.VIEW
                            ' VB's = treats a Nothing string as equal to "", so notes that are
                            ' missing or empty are both hidden in VIEW mode.
                            If (Me.Debtor_DebtAllowanceNotes = "") Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        Case ViewModeEnum.EDIT
                            Return (True)
                        ' Modes other than VIEW and EDIT also show the notes.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return (False)
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor",
    "InstallmentOption",
    MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The design-time sample "A" is one of the codes that
                ' Debtor_InstallmentOption_Formatted maps to text.
                Return ("A")
            Else
                Return (Me.Debtor_DebtorLK?.InstallmentOption)
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue supplies text, it fills result, which is returned at the
            ' end. Otherwise the one-letter code is mapped: "M" gives "Monthly Installments", and
            ' an unlisted code such as "X" gives "".
            If (Not UserGetFormattedValue("Debtor_InstallmentOption", result)) Then
                ' This check sends a missing code to the empty-string return before the Select
                ' Case runs.
                If (Me.Debtor_InstallmentOption Is Nothing) Then
                    Return ("")
                Else
                    Select Case (Me.Debtor_InstallmentOption)
                        Case "A"
                            Return "On Application Or Offer"
                        Case "I"
                            Return "On Invoice"
                        Case "M"
                            Return "Monthly Installments"
                        Case "T"
                            Return "Termly Installments"
                        Case Else
                            Return "" 'Unknown !!!!
                    End Select
                End If
            End If
            ' Reached only when the user formatter supplied the text.
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim result As String = ""
            If (Not UserGetLabelDsc("Debtor_InstallmentOption", result)) Then
                result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return (result)
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            ' Unlike the notes and date rules, def shows this option in every view mode, whatever
            ' the stored value. A result outside the three known values hides it.
            Select Case (UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Return True
                Case Else
                    Return (False)
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            ' Follows the same rule as the monthly option, under its own visibility key.
            Select Case (UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments"))
                Case CheckVisibilityEnum.no
                    Return False
                Case CheckVisibilityEnum.yes
                    Return True
                Case CheckVisibilityEnum.def
                    Return True
                Case Else
                    Return (False)
            End Select
        End Get
    End Property












#End Region

End Class
