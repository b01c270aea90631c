Imports Microsoft.VisualBasic
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region " New LookupValues Accessiors "

#Region " ConsentDate3 (tblPupil) "
    ''' <summary>
    ''' Text for the pupil's third consent date. A value from UserGetFormattedValue takes
    ''' precedence. Otherwise the date goes through the language format string, whose fallback
    ''' "{0:dd-MMM-yy}" turns 5 March 2024 into "05-Mar-24" under an English culture. With no date
    ''' the result is an empty string, never Nothing. The other date _Formatted properties follow
    ''' the same rule.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted() As String
        Get
            Dim tmp As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate3", tmp) = False Then
                If Me.PupilID_ConsentDate3.HasValue() = True Then
                    tmp = String.Format(XperiosLanguage.GetLanguageString("FormatString_ShortDate_Column", "{0:dd-MMM-yy}"), Me.PupilID_ConsentDate3)
                End If
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' A label from UserGetLabelDsc takes precedence. Otherwise the language string keyed
    ''' "ConsentDate3" is used, with "Consent Date 3" as its fallback. Every _Label property below
    ''' follows this pattern with its own key and fallback.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate3", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' An explicit True or False from UserCodeCheckVisibility always wins. Any other result leaves
    ''' the field visible, except in Search view mode, where a missing date hides it. The _Visible
    ''' properties below follow this order, each with its own empty test.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.PupilID_ConsentDate3.HasValue() = False Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentDate4 (tblPupil) "
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4() As Date?
        Get
            ' Design mode returns a fixed sample date so the designer has a value to format and
            ' show. At run time a missing pupil lookup gives Nothing rather than a date.
            ' ConsentDate5 and ConsentDate6 split the same way.
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentDate4
            Else
                Return "01-Jan-2000"
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Formatted() As String
        Get
            Dim tmp As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate4", tmp) = False Then
                If Me.PupilID_ConsentDate4.HasValue() = True Then
                    tmp = String.Format(XperiosLanguage.GetLanguageString("FormatString_ShortDate_Column", "{0:dd-MMM-yy}"), Me.PupilID_ConsentDate4)
                End If
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate4", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.PupilID_ConsentDate4.HasValue() = False Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentDate5 (tblPupil) "
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5() As Date?
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentDate5
            Else
                Return "01-Jan-2000"
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Formatted() As String
        Get
            Dim tmp As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate5", tmp) = False Then
                If Me.PupilID_ConsentDate5.HasValue() = True Then
                    tmp = String.Format(XperiosLanguage.GetLanguageString("FormatString_ShortDate_Column", "{0:dd-MMM-yy}"), Me.PupilID_ConsentDate5)
                End If
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate5", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.PupilID_ConsentDate5.HasValue() = False Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentDate6 (tblPupil) "
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6() As Date?
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentDate6
            Else
                Return "01-Jan-2000"
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Formatted() As String
        Get
            Dim tmp As String = ""
            If Me.UserGetFormattedValue("PupilID_ConsentDate6", tmp) = False Then
                If Me.PupilID_ConsentDate6.HasValue() = True Then
                    tmp = String.Format(XperiosLanguage.GetLanguageString("FormatString_ShortDate_Column", "{0:dd-MMM-yy}"), Me.PupilID_ConsentDate6)
                End If
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentDate6", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentDate6")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            If Me.PupilID_ConsentDate6.HasValue() = False Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentGiven1 (tblPupil) "
    <VSEditor("tblPupil", "ConsentGiven1")>
    Public ReadOnly Property PupilID_ConsentGiven1() As Boolean
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentGiven1
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven1_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven1", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>
    ''' The Search case holds no test. A Boolean always has a value, so the flag is visible unless
    ''' UserCodeCheckVisibility returns False. The same holds for every ConsentGiven flag.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven1")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentGiven2 (tblPupil) "
    <VSEditor("tblPupil", "ConsentGiven2")>
    Public ReadOnly Property PupilID_ConsentGiven2() As Boolean
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentGiven2
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven2", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven2")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentGiven3 (tblPupil) "
    <VSEditor("tblPupil", "ConsentGiven3")>
    Public ReadOnly Property PupilID_ConsentGiven3() As Boolean
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentGiven3
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven3", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven3_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven3")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentGiven4 (tblPupil) "
    <VSEditor("tblPupil", "ConsentGiven4")>
    Public ReadOnly Property PupilID_ConsentGiven4() As Boolean
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentGiven4
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven4", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven4_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven4")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentGiven5 (tblPupil) "
    <VSEditor("tblPupil", "ConsentGiven5")>
    Public ReadOnly Property PupilID_ConsentGiven5() As Boolean
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentGiven5
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven5", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven5_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " ConsentGiven6 (tblPupil) "
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6() As Boolean
        Get
            If Not Me.IsDesignMode() Then
                Return Me.PupilID_PupilLK?.ConsentGiven6
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_ConsentGiven6", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentGiven6_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_RemissionType (tblRemission) "

    ''' <summary>
    ''' Resolves the remission lookup entry for this line's Remission ID. It returns Nothing
    ''' whenever Remission is Nothing, before any lookup list is consulted. The branches run in a
    ''' fixed order. A RemissionViewModel parent wins first. Next, a missing lookup list yields
    ''' Nothing. Only after that is the cached entry checked against the ID and, if needed, searched
    ''' for.
    ''' </summary>
    Public Property Remission_RemissionLK() As LKRemissionViewModel
        Get
            If Me.Remission IsNot Nothing Then

                ' The type test is exact (GetType Is), so a type derived from RemissionViewModel
                ' does not take this branch and falls through to the list search instead.
                If Me.ParentCollection IsNot Nothing _
                        AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing _
                        AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then
                    ' Under a RemissionViewModel parent, the parent's own lookup entry is returned
                    ' as it is. The ID is not compared, and the cache is neither read nor written.
                    Return CType(Me.ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
                ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.RemissionLK Is Nothing Then
                    Return Nothing
                ElseIf Me.ParentCollection Is Nothing AndAlso Me.RemissionLK Is Nothing Then
                    Return Nothing
                Else
                    Dim ID As Guid
                    ' Remission cannot be Nothing here, because the outer test already excluded
                    ' it, so this compares two actual IDs. The list is searched only when the
                    ' cache is empty or holds another ID. A cache that already matches is returned
                    ' without walking the list.
                    If Me.m_Remission_RemissionLK Is Nothing OrElse Me.m_Remission_RemissionLK.ID <> Me.Remission Then
                        'The m_Remission_RemissionLK is either not currently set or contains the incorrect entry in
                        'the look-up table (stale pointer). Check the Remission Look-up table for
                        'the correct entry.
                        If Me.ParentCollection IsNot Nothing Then
                            ' The first entry with a matching ID is cached, and the loop stops
                            ' there, so any later entry with the same ID is never reached.
                            For Each itm As LKRemissionViewModel In Me.ParentCollection.RemissionLK
                                ID = itm.ID
                                If ID = Me.Remission Then
                                    m_Remission_RemissionLK = itm
                                    Exit For
                                End If
                            Next
                        Else
                            For Each itm As LKRemissionViewModel In Me.RemissionLK
                                ID = itm.ID
                                If ID = Me.Remission Then
                                    m_Remission_RemissionLK = itm
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    Return m_Remission_RemissionLK
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As LKRemissionViewModel)
            ' Assigning Nothing clears only the cached entry. Remission keeps its value and no
            ' modified flag is set.
            m_Remission_RemissionLK = Value
            If m_Remission_RemissionLK IsNot Nothing Then
                ' Remission is written only when it is Nothing or holds a different ID.
                ' Re-assigning the entry that is already selected leaves the modified flags
                ' untouched.
                If Me.Remission Is Nothing OrElse Me.Remission <> m_Remission_RemissionLK.ID() Then
                    Me.Remission = m_Remission_RemissionLK.ID()
                    ' An attached line reports its change through the parent collection's Modified
                    ' flag. A detached line sets its own Modified flag.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Remission_DisplayName() As String
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.DisplayName
            Else
                ' Design mode returns placeholder text in place of the lookup's DisplayName. At
                ' run time a missing lookup entry gives Nothing.
                Return "(DisplayName)"
            End If
        End Get
    End Property

#End Region

#Region " Remission_RemissionDsc (tblRemission) "
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public ReadOnly Property Remission_RemissionDsc() As String
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.RemissionDsc
            Else
                Return "(RemissionDsc Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionDsc", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' VB string equality treats Nothing as equal to "". A missing lookup
                            ' entry therefore hides the field in Search mode just as an empty
                            ' description does.
                            If Me.Remission_RemissionDsc = "" Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_RemissionFullDsc (tblRemission) "
    <VSEditor("tblRemission", "RemissionFullDsc", MaxLength:=500)>
    Public ReadOnly Property Remission_RemissionFullDsc() As String
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.RemissionFullDsc
            Else
                Return "(RemissionFullDsc Value)"
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionFullDsc", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("RemissionFullDsc", "Remission Full")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionFullDsc_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' As with the short description, a Nothing from a missing lookup entry
                            ' compares equal to "" and hides the full description in Search mode.
                            If Me.Remission_RemissionFullDsc = "" Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_RemissionType (tblRemission) "
    <VSEditor("tblRemission", "RemissionType", MaxLength:=1)>
    Public ReadOnly Property Remission_RemissionType() As String
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.RemissionType
            Else
                ' The design-time sample uses the "P" code, which the formatted text shows as
                ' "Percentage Remission".
                Return "P"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text for the one-character type code. "P" gives "Percentage Remission" and "V" gives "Value
    ''' Remission". Any other code, and Nothing, gives an empty string. These two texts are fixed
    ''' here and do not pass through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_Formatted() As String
        Get
            Dim tmp As String = ""
            If Me.UserGetFormattedValue("Remission_RemissionType", tmp) = False Then
                If Me.Remission_RemissionType Is Nothing Then
                    tmp = ""
                Else
                    Select Case Me.Remission_RemissionType
                        Case "P"
                            tmp = "Percentage Remission"
                        Case "V"
                            tmp = "Value Remission"
                        Case Else
                            tmp = ""
                    End Select
                End If
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionType", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("RemissionType", "Remission Type")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A Nothing type compares equal to "", so a line without a remission
                            ' entry hides the type in Search mode.
                            If Me.Remission_RemissionType = "" Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' No view-mode rule applies here. The percentage option is visible unless
    ''' UserCodeCheckVisibility returns False, and the value option below behaves the same way.
    ''' </summary>
    Public ReadOnly Property Remission_RemissionType_PercentageRemission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_PercentageRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionType_ValueRemission_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionType_ValueRemission")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_RemissionValue (tblRemission) "

    <VSEditor("tblRemission", "RemissionValue")>
    Public ReadOnly Property Remission_RemissionValue() As Single
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.RemissionValue
            Else
                Return 1
            End If
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Formatted() As String
        Get
            Dim tmp As String = ""
            If Me.UserGetFormattedValue("Remission_RemissionValue", tmp) = False Then
                ' "{0:}" has an empty format specifier, so the value prints in its default form
                ' for the current culture. For example, 12.5 shows as "12.5" in an English culture
                ' or "12,5" where the comma is the decimal separator.
                tmp = String.Format("{0:}", Me.Remission_RemissionValue)
            End If
            Return tmp

        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Label() As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("Remission_RemissionValue", Label) = False Then
                Label = Tortenix.Xperios.Shared.ViewModels.XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property Remission_RemissionValue_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Remission_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Else
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Search
                            ' A value of 0 counts as empty, so in Search mode a remission whose
                            ' value is 0 is hidden.
                            If Me.Remission_RemissionValue = 0 Then
                                Return False
                            End If
                    End Select
            End Select
            Return True
        End Get
    End Property

#End Region

#Region " Remission_AvailableOnline (tblRemission) "
    <VSEditor("tblRemission", "AvailableOnline")>
    Public ReadOnly Property Remission_AvailableOnline() As Boolean
        Get
            If Not Me.IsDesignMode() Then
                Return Me.Remission_RemissionLK?.AvailableOnline
            Else
                Return False
            End If
        End Get
    End Property


#End Region

#End Region

End Class
