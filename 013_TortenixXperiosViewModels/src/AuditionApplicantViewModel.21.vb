Imports Microsoft.VisualBasic
Imports System
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports System.ComponentModel
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Entity Properties"

#Region "PupilID_ConsentDate2 Properties"
    ''' <summary>
    ''' Each field's visibility follows the same rule. A user setting of Collapse or Hide gives
    ''' False, and Show gives True even when the field is empty. Default shows the field in every
    ''' Display mode, and in other modes only when it holds a value. Any other setting falls through
    ''' to False.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In the three Display modes the field is shown even when empty, so its label
                    ' stays on screen. In other modes an empty date is hidden.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    If PupilID_ConsentDate2.HasValue = False Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate3 Properties"
    <VSEditor("tblPupil", "ConsentDate3")> _
    Public ReadOnly Property PupilID_ConsentDate3() As Date?
        Get
            ' Design-mode placeholder for the designer. The text is converted implicitly to Date?,
            ' and no pupil record is read.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' With no pupil lookup, the null-conditional gives an empty date. The field then
            ' formats as "" and is hidden outside the Display modes.
            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Formatted() As String
        Get
            Dim Ret As String = ""

            ' A True result from UserGetFormattedValue skips the built-in date pattern, and Ret is
            ' returned as that call left it.
            If UserGetFormattedValue("PupilID_ConsentDate3", Ret) = False Then

                ' With no date the result stays "", never a formatted default.
                If PupilID_ConsentDate3.HasValue Then
                    ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                    ' year. The month name comes from the UI culture, not the formatting culture.
                    Ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
                End If

            End If

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Label() As String
        Get
            Dim Ret As String = ""

            ' A user-defined label wins. Otherwise the language string for the key is used, with
            ' the English text as its fallback.
            If UserGetLabelDsc("PupilID_ConsentDate3", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    If PupilID_ConsentDate3.HasValue = False Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate4 Properties"
    <VSEditor("tblPupil", "ConsentDate4")> _
    Public ReadOnly Property PupilID_ConsentDate4() As Date?
        Get
            ' Design-mode placeholder, converted implicitly to Date?.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Formatted() As String
        Get
            Dim Ret As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate4", Ret) = False Then

                If PupilID_ConsentDate4.HasValue Then
                    ' Same pattern as the other consent dates: day, UI-culture month abbreviation,
                    ' two-digit year. An empty date gives "".
                    Ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
                End If

            End If

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate4", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    If PupilID_ConsentDate4.HasValue = False Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate5 Properties"
    <VSEditor("tblPupil", "ConsentDate5")> _
    Public ReadOnly Property PupilID_ConsentDate5() As Date?
        Get
            ' Design-mode placeholder, converted implicitly to Date?.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Formatted() As String
        Get
            Dim Ret As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate5", Ret) = False Then

                If PupilID_ConsentDate5.HasValue Then
                    ' Same pattern as the other consent dates. An empty date gives "".
                    Ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
                End If

            End If

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate5", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    If PupilID_ConsentDate5.HasValue = False Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate6 Properties"
    <VSEditor("tblPupil", "ConsentDate6")> _
    Public ReadOnly Property PupilID_ConsentDate6() As Date?
        Get
            ' Design-mode placeholder, converted implicitly to Date?.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate6
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Formatted() As String
        Get
            Dim Ret As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate6", Ret) = False Then

                If PupilID_ConsentDate6.HasValue Then
                    ' Same pattern as the other consent dates. An empty date gives "".
                    Ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
                End If

            End If

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate6", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    If PupilID_ConsentDate6.HasValue = False Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven1 Properties"
    <VSEditor("tblPupil", "ConsentGiven1")> _
    Public ReadOnly Property PupilID_ConsentGiven1() As Boolean
        Get
            ' Design mode returns False before touching PupilID_PupilLK, so the designer needs no
            ' pupil record.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False, which cannot be told apart from consent not
            ' given.
            Return If(PupilID_PupilLK?.ConsentGiven1, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven1", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' A Boolean always has a value, so under Default this flag is visible in every
                    ' view mode. The view-mode test above changes nothing.
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven2 Properties"
    <VSEditor("tblPupil", "ConsentGiven2")> _
    Public ReadOnly Property PupilID_ConsentGiven2() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False, the same as consent not given.
            Return If(PupilID_PupilLK?.ConsentGiven2, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven2", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Under Default this flag is shown in every view mode, because a Boolean
                    ' always has a value.
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven3 Properties"
    <VSEditor("tblPupil", "ConsentGiven3")> _
    Public ReadOnly Property PupilID_ConsentGiven3() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False, the same as consent not given.
            Return If(PupilID_PupilLK?.ConsentGiven3, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven3", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Under Default this flag is shown in every view mode, because a Boolean
                    ' always has a value.
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven4 Properties"
    <VSEditor("tblPupil", "ConsentGiven4")> _
    Public ReadOnly Property PupilID_ConsentGiven4() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False, the same as consent not given.
            Return If(PupilID_PupilLK?.ConsentGiven4, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven4", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Under Default this flag is shown in every view mode, because a Boolean
                    ' always has a value.
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven5 Properties"
    <VSEditor("tblPupil", "ConsentGiven5")> _
    Public ReadOnly Property PupilID_ConsentGiven5() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False, the same as consent not given.
            Return If(PupilID_PupilLK?.ConsentGiven5, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven5", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Under Default this flag is shown in every view mode, because a Boolean
                    ' always has a value.
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentGiven6 Properties"
    <VSEditor("tblPupil", "ConsentGiven6")> _
    Public ReadOnly Property PupilID_ConsentGiven6() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing pupil lookup reads as False, the same as consent not given.
            Return If(PupilID_PupilLK?.ConsentGiven6, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label() As String
        Get
            Dim Ret As String = ""

            If UserGetLabelDsc("PupilID_ConsentGiven6", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Under Default this flag is shown in every view mode, because a Boolean
                    ' always has a value.
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Remission_RemissionLK Properties"
    ''' <summary>
    ''' Resolves the lookup row for the Remission ID. The order matters: an empty Remission returns
    ''' Nothing first. Next, a parent RemissionViewModel's own lookup is used. Then a missing lookup
    ''' list returns Nothing. Then the cache is reused. Only after all that is the list scanned.
    ''' </summary>
    Public Property Remission_RemissionLK() As LKRemissionViewModel
        Get
            If Remission Is Nothing Then Return Nothing

            ' When this row belongs to a collection owned by a RemissionViewModel, that parent's
            ' LKRemissionViewModel is returned directly, without comparing its ID to Remission and
            ' without touching the cache.
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(RemissionViewModel) Then Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel

            ' Inside a collection, the shared ParentCollection.RemissionLK list is used and this
            ' row's own RemissionLK is ignored. Outside a collection, the reverse holds.
            If Not ParentCollection Is Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then Return Nothing

            ' The cache is reused only while its ID still equals Remission. Changing Remission
            ' therefore forces a fresh scan on the next read.
            If Not m_Remission_RemissionLK Is Nothing AndAlso m_Remission_RemissionLK.ID = Remission Then GoTo BreakL

            If Not ParentCollection Is Nothing Then
                ' The first row whose ID matches wins, and later rows with the same ID are never
                ' looked at.
                For Each VM As LKRemissionViewModel In ParentCollection.RemissionLK
                    If VM.ID = Remission Then
                        m_Remission_RemissionLK = VM
                        GoTo BreakL
                    End If
                Next
            Else
                For Each VM As LKRemissionViewModel In RemissionLK
                    If VM.ID = Remission Then
                        m_Remission_RemissionLK = VM
                        GoTo BreakL
                    End If
                Next
            End If
' Every successful path jumps here. If the scan finds no match, the field keeps whatever it held
' before and that value is returned.
BreakL:

            Return m_Remission_RemissionLK
        End Get
        Set(ByVal value As LKRemissionViewModel)
            m_Remission_RemissionLK = value

            ' Assigning Nothing only clears the cache, and Remission keeps its old ID. The Is
            ' Nothing test makes an unset Remission count as a change. The ID is copied and the
            ' record is flagged modified only when it actually differs.
            If Not m_Remission_RemissionLK Is Nothing AndAlso (Remission <> m_Remission_RemissionLK.ID OrElse Remission Is Nothing) Then
                Remission = m_Remission_RemissionLK.ID

                ' An attached row reports the change through its ParentCollection, while a
                ' detached row flags only itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName() As String
        Get
            ' Design-mode placeholder. It is returned before the lookup so the designer needs no
            ' remission data.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            Dim LK = Remission_RemissionLK

            ' With no resolved remission the name is Nothing, not "".
            If LK Is Nothing Then Return Nothing

            Return LK.DisplayName
        End Get
    End Property
#End Region

#Region "Remission_RemissionDsc Properties"
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)> _
    Public ReadOnly Property Remission_RemissionDsc() As String
        Get
            ' Design-mode placeholder, returned before any lookup.
            If Bootstrapper.IsDesignMode Then Return "(RemissionDsc Value)"

            Dim lkRemission = Remission_RemissionLK

            ' Nothing rather than "" when no remission is resolved. The visibility check treats
            ' both the same.
            If lkRemission Is Nothing Then Return Nothing

            Return lkRemission.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label() As String
        Get
            Dim Ret As String = ""

            ' A user label wins, and otherwise the language key RemissionDsc is used with
            ' "Remission" as its fallback.
            If UserGetLabelDsc("Remission_RemissionDsc", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Every Display mode shows the description even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' In Visual Basic, comparing Nothing with "" gives True. A missing lookup row
                    ' therefore hides the field just as an empty description does.
                    If Remission_RemissionDsc = "" Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Remission_RemissionFullDsc Properties"
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)> _
    Public ReadOnly Property Remission_RemissionFullDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RemissionFullDsc Value)"

            Dim lkRemission = Remission_RemissionLK

            ' Nothing rather than "" when no remission is resolved.
            If lkRemission Is Nothing Then Return Nothing

            Return lkRemission.RemissionFullDsc
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label() As String
        Get
            Dim Ret As String = ""

            ' A user label wins, and otherwise the language key RemissionFullDsc is used with
            ' "Remission Full" as its fallback.
            If UserGetLabelDsc("Remission_RemissionFullDsc", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Every Display mode shows the full description even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Nothing equals "" here, so a remission with no lookup row and one with a
                    ' blank full description are both hidden.
                    If Remission_RemissionFullDsc = "" Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Remission_RemissionType Properties"
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)> _
    Public ReadOnly Property Remission_RemissionType() As String
        Get
            ' Design-mode placeholder. P is one of the two codes the formatted text maps.
            If Bootstrapper.IsDesignMode Then Return "P"

            Dim lkRemission = Remission_RemissionLK

            ' Nothing when no remission is resolved. The formatted text then stays empty.
            If lkRemission Is Nothing Then Return Nothing

            Return lkRemission.RemissionType
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Formatted() As String
        Get
            Dim Ret As String = ""

            ' A True result from UserGetFormattedValue skips the built-in mapping, so Ret is
            ' returned as that call left it.
            If UserGetFormattedValue("Remission_RemissionType", Ret) = False Then
                ' Without a remission there is no type code, so the text stays empty.
                If Remission_RemissionType Is Nothing Then
                    Ret = ""
                Else
                    ' Only the single-character codes P and V (MaxLength 1) have a text. Any other
                    ' code shows as empty. These texts are fixed English strings and do not go
                    ' through XperiosLanguage.
                    Select Case Remission_RemissionType
                        Case "P"
                            Ret = "Percentage Remission"
                        Case "V"
                            Ret = "Value Remission"
                        Case Else
                            Ret = ""
                    End Select
                End If
            End If

            Return Ret
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label() As String
        Get
            Dim Ret As String = ""

            ' A user label wins, and otherwise the language key RemissionType is used with
            ' "Remission Type" as its fallback.
            If UserGetLabelDsc("Remission_RemissionType", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")

            Return Ret
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Every Display mode shows the type even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Nothing equals "" here, so the type is hidden outside the display modes when
                    ' no remission is resolved.
                    If Remission_RemissionType = "" Then Return False

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Default case is always visible and does not depend on which remission type is set. Only
    ''' a user setting can hide it.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            ' Reached only for a setting not listed above.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' As with the percentage option, Default shows it whatever the remission type is, and only a
    ''' user setting changes that.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapse
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
            End Select
            ' Reached only for a setting not listed above.
            Return False
        End Get
    End Property
#End Region

#Region "Remission_RemissionValue Properties"
    <VSEditor("tblRemission", "RemissionValue")> _
    Public ReadOnly Property Remission_RemissionValue() As Single
        Get
            ' Design-mode placeholder, returned before any lookup so the designer never needs
            ' data.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Dim lkRemission = Remission_RemissionLK

            ' Return Nothing from a Single function yields 0, so a missing remission reads the
            ' same as a stored value of zero.
            If lkRemission Is Nothing Then Return Nothing

            Return lkRemission.RemissionValue
        End Get
    End Property

#End Region

#End Region

End Class
