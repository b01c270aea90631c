' Exposes read-only pupil consent dates and a remission lookup on an audition applicant for
' binding. Each consent date has a value property read through the pupil lookup. Its formatted,
' label and visibility companions first ask a user-code hook and fall back to built-in rules only
' when the hook declines. The remission lookup resolves the stored Remission key to a lookup view
' model, caches the match in a field, and on set writes the choice back into Remission and the
' modified flag.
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

#Region "Entity Properties"

#Region "PupilID_ConsentDate2 Properties"
    ''' <summary>
    ''' The user-code hook decides first: Collapse and Hide both yield False and Show yields True,
    ''' and only Default reaches the built-in rule below.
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
                    ' In any of the three Display modes the field is shown even when the date is
                    ' empty, so a blank date still keeps its place on the form.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayEdit OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayRead OrElse ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayCreate Then
                        Return True
                    End If

                    ' Outside those modes an empty date hides the field: a null date gives False
                    ' and a set date gives True.
                    If PupilID_ConsentDate2.HasValue = False Then Return False

                    Return True
            End Select

            ' Reached only when the hook returns a value not named in the cases above, which then
            ' counts as hidden.
            Return False
        End Get
    End Property
#End Region

#Region "PupilID_ConsentDate3 Properties"
    <VSEditor("tblPupil", "ConsentDate3")> _
    Public ReadOnly Property PupilID_ConsentDate3() As Date?
        Get
            ' In the designer a fixed date string is returned and converted implicitly to Date?,
            ' so bound controls have something to render.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional gives Nothing when no pupil lookup is resolved, so callers must
            ' check HasValue.
            Return PupilID_PupilLK?.ConsentDate3
        End Get
    End Property

    ''' <summary>
    ''' The user-code hook may supply the display text through the ByRef argument; otherwise the
    ''' text is built from the date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted() As String
        Get
            Dim Ret As String = ""

            ' A False result means the hook supplied nothing, so Ret keeps its empty start and the
            ' default format applies.
            If UserGetFormattedValue("PupilID_ConsentDate3", Ret) = False Then

                If PupilID_ConsentDate3.HasValue Then
                    ' The current thread's UI culture is used, so the month abbreviation follows
                    ' the user's language. The pattern gives a two-digit day, an abbreviated month
                    ' and a two-digit year joined by hyphens, and a null date leaves the empty
                    ' string.
                    Ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
                End If

            End If

            Return Ret
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the label hook when it answers, otherwise from the language table.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Label() As String
        Get
            Dim Ret As String = ""

            ' The language key is the bare column name without the PupilID_ prefix, and the
            ' English text is used when the table has no entry.
            If UserGetLabelDsc("PupilID_ConsentDate3", Ret) = False Then Ret = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")

            Return Ret
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other consent dates: Default shows the field in Display modes, and
    ''' elsewhere only when the date has a value.
    ''' </summary>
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
    ''' <summary>
    ''' The fourth and fifth consent dates repeat the third's pattern with their own column, hook
    ''' key and language key.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")> _
    Public ReadOnly Property PupilID_ConsentDate4() As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate4
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Formatted() As String
        Get
            Dim Ret As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate4", Ret) = False Then

                If PupilID_ConsentDate4.HasValue Then
                    ' An unset date gives an empty string here, and the Visible property then
                    ' hides it outside Display modes.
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
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            Return PupilID_PupilLK?.ConsentDate5
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Formatted() As String
        Get
            Dim Ret As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate5", Ret) = False Then

                If PupilID_ConsentDate5.HasValue Then
                    Ret = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
                End If

            End If

            Return Ret
        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label() As String
        Get
            Dim Ret As String = ""

            ' The fallback captions differ only by their number, so the dates stay distinguishable
            ' when a translation is missing.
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



#End Region

#Region "PupilID_ConsentGiven1 Properties"


#End Region

#Region "PupilID_ConsentGiven2 Properties"


#End Region

#Region "PupilID_ConsentGiven3 Properties"


#End Region

#Region "PupilID_ConsentGiven4 Properties"


#End Region

#Region "PupilID_ConsentGiven5 Properties"


#End Region

#Region "PupilID_ConsentGiven6 Properties"


#End Region

#Region "Remission_RemissionLK Properties"
    ''' <summary>
    ''' Resolves the Remission key to its lookup view model. It prefers an owning remission view
    ''' model, then the cached match, then a linear scan of the lookup list.
    ''' </summary>
    Public Property Remission_RemissionLK() As LKRemissionViewModel
        Get
            If Remission Is Nothing Then Return Nothing

            ' The type check is exact, so a parent that is a subclass of RemissionViewModel does
            ' not take this shortcut. On a match, the parent's own lookup is returned without
            ' touching the cache.
            If Not ParentCollection Is Nothing AndAlso Not ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(RemissionViewModel) Then Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel

            ' The lookup list comes from the parent collection when there is one and from this
            ' object's own RemissionLK otherwise; with no list there is nothing to match.
            If Not ParentCollection Is Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then Return Nothing

            ' The cache is reused only while its ID still equals Remission, so changing Remission
            ' directly forces a fresh scan on the next get.
            If Not m_Remission_RemissionLK Is Nothing AndAlso m_Remission_RemissionLK.ID = Remission Then GoTo BreakL

            If Not ParentCollection Is Nothing Then
                ' The first entry with a matching ID wins: with Remission 7 and entries 3, 7 and
                ' 9, the scan stops at the second entry and caches it.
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
            m_Remission_RemissionLK = Nothing
' Every successful path jumps here. If the scan finds no match, the field is cleared and Nothing
' is returned.
BreakL:

            Return m_Remission_RemissionLK
        End Get
        Set(ByVal value As LKRemissionViewModel)
            ' The cache is assigned first, even when the value is Nothing. Setting Nothing leaves
            ' Remission unchanged, so the next get scans for it again.
            m_Remission_RemissionLK = value

            ' Remission is written and the modified flag raised only when the chosen entry carries
            ' a different ID or Remission was empty; reassigning the current entry changes
            ' nothing.
            If Not m_Remission_RemissionLK Is Nothing AndAlso (Remission <> m_Remission_RemissionLK.ID OrElse Remission Is Nothing) Then
                Remission = m_Remission_RemissionLK.ID

                ' An attached item flags its parent collection as modified instead of itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the resolved lookup's DisplayName, or Nothing when Remission is empty or unmatched;
    ''' the designer gets a literal text instead.
    ''' </summary>
    Public ReadOnly Property Remission_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"

            Dim LK = Remission_RemissionLK

            If LK Is Nothing Then Return Nothing

            Return LK.DisplayName
        End Get
    End Property
#End Region

#Region "Remission_RemissionDsc Properties"


#End Region

#Region "Remission_RemissionFullDsc Properties"


#End Region

#Region "Remission_RemissionType Properties"





#End Region

#Region "Remission_RemissionValue Properties"

#End Region

#End Region

End Class
