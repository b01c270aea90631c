' Exposes fields of the pupil record linked to a group member as read-only view-model properties.
' Each value is read through PupilID_PupilLK with null-conditional access, so an unlinked pupil
' yields Nothing, 0 or False instead of throwing. Most fields come with two companions. A Label
' property lets the UserGetLabelDsc hook supply text before falling back to GetLanguageString. A
' Visible property asks UserCodeCheckVisibility first and, when that returns Notspecified, hides
' empty values only in FlatData view mode. Each Visible property reads its value property, so
' design mode (Bootstrapper.IsDesignMode) and its fixed placeholder values also drive visibility.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

#Region "Pupil"
    ''' <summary>
    ''' LK View:DisabilityNote
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            ' At design time the property returns placeholder text instead of reading
            ' PupilID_PupilLK, so a designer surface shows a filled field without a loaded pupil
            ' record. Because that text is non-empty, PupilID_DisabilityNote_Visible keeps the
            ' field visible in FlatData mode at design time.
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisabilityNote Value)"
            Else
                ' The ?. operator yields Nothing when no pupil record is linked, so callers get a
                ' Nothing string rather than "" in that case.
                Return PupilID_PupilLK?.DisabilityNote
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_DisabilityNote.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            ' Starts empty so the hook has a defined string to fill; it is returned only when
            ' UserGetLabelDsc reports True.
            Dim RtnString As String = ""
            ' The user hook gets first say on the label, keyed with the PupilID_ prefix. When it
            ' returns False, GetLanguageString is asked for key "DisabilityNote" with "Disability
            ' Note" as the default text. Every Label property in this region follows this two-step
            ' order.
            If UserGetLabelDsc("PupilID_DisabilityNote", RtnString) = False Then
                Return GetLanguageString("DisabilityNote", "Disability Note")
            Else
                Return RtnString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Visibility is decided in three layers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins. Notspecified falls through to a rule based on ViewMode and the current value. Any
    ''' other result hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty values are suppressed only in FlatData mode; in every other view mode
                    ' the field stays visible even when blank.
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' Visual Basic's = on strings treats Nothing as equal to "", so a missing
                        ' pupil record and a blank note both hide the field. Example:
                        ' PupilID_PupilLK is Nothing, PupilID_DisabilityNote is Nothing, the
                        ' comparison with "" is True, and the property returns False.
                        If PupilID_DisabilityNote = "" Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                ' Any enum result other than the three handled values hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LK View:Disability1
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' Guid? fields return a fixed parsed Guid at design time. It is non-Nothing, so the
            ' matching Visible property shows the field in FlatData mode while designing.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when the pupil record is missing and also when its Disability1
                ' value is empty; callers cannot tell these two cases apart.
                Return PupilID_PupilLK?.Disability1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability1.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim RtnString As String = ""
            ' The hook is keyed "PupilID_Disability1", while the language lookup uses
            ' "Disability1" with default "Disability 1".
            If UserGetLabelDsc("PupilID_Disability1", RtnString) = False Then
                Return GetLanguageString("Disability1", "Disability 1")
            Else
                Return RtnString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same three-layer rule as the disability note, but emptiness is judged on a Guid? value
    ''' instead of a string.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' For Guid? values, empty means Is Nothing. Any Guid that is present
                        ' counts as a value and keeps the field visible in FlatData mode.
                        If PupilID_Disability1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If

                    Else
                        Return True
                    End If
                Case Else
                    ' A result outside Hide, Show and Notspecified hides the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LK View:Disability2
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            ' Fixed design-time Guid, so the field shows in designers whatever the view mode.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when no pupil record is linked or when its Disability2 value is absent.
                Return PupilID_PupilLK?.Disability2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability2.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Disability2" with default "Disability 2".
            If UserGetLabelDsc("PupilID_Disability2", RtnString) = False Then
                Return GetLanguageString("Disability2", "Disability 2")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' In FlatData mode a Nothing Disability2 hides the field; any present Guid
                        ' shows it.
                        If PupilID_Disability2 Is Nothing Then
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
    ''' LK View:Disability3
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            ' The design-time placeholder keeps PupilID_Disability3_Visible True in FlatData mode.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional read gives Nothing for an unlinked pupil.
                Return PupilID_PupilLK?.Disability3
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability3.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Disability3" with default "Disability 3".
            If UserGetLabelDsc("PupilID_Disability3", RtnString) = False Then
                Return GetLanguageString("Disability3", "Disability 3")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' Hidden in FlatData mode only when no Disability3 value exists, including
                        ' when the pupil record itself is missing.
                        If PupilID_Disability3 Is Nothing Then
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
    ''' LK View:Disability4
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            ' Design mode skips the lookup entirely and returns a fixed Guid.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when PupilID_PupilLK is Nothing or Disability4 is empty.
                Return PupilID_PupilLK?.Disability4
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability4.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Disability4" with default "Disability 4".
            If UserGetLabelDsc("PupilID_Disability4", RtnString) = False Then
                Return GetLanguageString("Disability4", "Disability 4")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' FlatData mode hides a Nothing Disability4; other view modes reach the
                        ' Else branch and show it.
                        If PupilID_Disability4 Is Nothing Then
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
    ''' LK View:Disability5
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            ' Fixed Guid at design time, so the visibility check sees a value.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the pupil record or its Disability5 value is absent.
                Return PupilID_PupilLK?.Disability5
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability5.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Disability5" with default "Disability 5".
            If UserGetLabelDsc("PupilID_Disability5", RtnString) = False Then
                Return GetLanguageString("Disability5", "Disability 5")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' Hidden in FlatData mode only when Disability5 is Nothing.
                        If PupilID_Disability5 Is Nothing Then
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
    ''' LK View:Disability6
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            ' Design-time placeholder, non-Nothing, so the field stays visible.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing for an unlinked pupil or an empty Disability6.
                Return PupilID_PupilLK?.Disability6
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability6.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Disability6" with default "Disability 6".
            If UserGetLabelDsc("PupilID_Disability6", RtnString) = False Then
                Return GetLanguageString("Disability6", "Disability 6")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' FlatData mode hides the field only when Disability6 is Nothing.
                        If PupilID_Disability6 Is Nothing Then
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
    ''' LK View:Disability7
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            ' Design-time placeholder, non-Nothing, so the field stays visible.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing for an unlinked pupil or an empty Disability7.
                Return PupilID_PupilLK?.Disability7
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability7.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Disability7" with default "Disability 7".
            If UserGetLabelDsc("PupilID_Disability7", RtnString) = False Then
                Return GetLanguageString("Disability7", "Disability 7")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' FlatData mode hides the field only when Disability7 is Nothing.
                        If PupilID_Disability7 Is Nothing Then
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
    ''' LK View:Disability8
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            ' Design-time placeholder, non-Nothing, so the field stays visible.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing for an unlinked pupil or an empty Disability8.
                Return PupilID_PupilLK?.Disability8
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Disability8.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Disability8" with default "Disability 8".
            If UserGetLabelDsc("PupilID_Disability8", RtnString) = False Then
                Return GetLanguageString("Disability8", "Disability 8")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' FlatData mode hides the field only when Disability8 is Nothing.
                        If PupilID_Disability8 Is Nothing Then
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
    ''' LK View:SchoolYearOffset
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Returning 1 at design time means the FlatData check, which treats 0 as empty, keeps
            ' the field visible in designers.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' If(…, 0) turns a Nothing from ?. into 0, so this Integer property never returns
                ' Nothing. A missing pupil record and a real offset of 0 therefore look the same.
                Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_SchoolYearOffset.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "SchoolYearOffset" with default "School Year Offset".
            If UserGetLabelDsc("PupilID_SchoolYearOffset", RtnString) = False Then
                Return GetLanguageString("SchoolYearOffset", "School Year Offset")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' For an Integer, = Nothing compares against 0, so in FlatData mode an
                        ' offset of 0 hides the field. Example: no pupil record gives 0 and
                        ' returns False, while an offset of -1 or 2 returns True.
                        If PupilID_SchoolYearOffset = Nothing Then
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
    ''' LK View:BeenInCare
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' The design-time code "N" also makes PupilID_BeenInCare_Formatted show "No" in
            ' designers.
            If Bootstrapper.IsDesignMode = True Then
                Return "N"
            Else
                ' A single-character code, as MaxLength:=1 declares; Nothing when no pupil record
                ' is linked.
                Return PupilID_PupilLK?.BeenInCare
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats property valiable PupilID_BeenInCare to a string.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            ' Starts empty for the hook to fill; it is returned only when UserGetFormattedValue
            ' reports True.
            Dim RtnString As String = ""

            ' A user formatting hook overrides the built-in code-to-text mapping. The mapping
            ' below runs only when the hook returns False.
            If UserGetFormattedValue("PupilID_BeenInCare", RtnString) = False Then
                ' Checks for Nothing before the Select so an unlinked pupil formats as "" without
                ' evaluating any Case.
                If PupilID_BeenInCare Is Nothing Then
                    Return ""
                Else
                    ' Maps the stored code to display text. Example: "P" becomes "Prefer not to
                    ' say". Any code other than "N", "P" or "Y", including "", formats as "".
                    Select Case PupilID_BeenInCare
                        Case "N"
                            Return "No"
                        Case "P"
                            Return "Prefer not to say"
                        Case "Y"
                            Return "Yes"
                        Case Else
                            Return ""
                    End Select
                End If
            Else
                Return RtnString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_BeenInCare.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim RtnString As String = ""
            If UserGetLabelDsc("PupilID_BeenInCare", RtnString) = False Then
                Return GetLanguageString("BeenInCare", "Been In Care")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            ' Field-level visibility for the whole been-in-care value; the three option properties
            ' below have their own hook keys.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' The check uses the raw code, not the formatted text. An unrecognised
                        ' code such as "X" is non-empty and stays visible in FlatData mode even
                        ' though its formatted text is "".
                        If PupilID_BeenInCare = "" Then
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
    ''' Per-option visibility for the "N" choice, keyed "PupilID_BeenInCare_No". Unlike the
    ''' field-level check, Notspecified always shows the option, whatever the view mode or current
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key is the literal "PupilID_BeenInCare_PerferNotToSay", so any hook setting for
    ''' this option must use that exact string. Changing the literal changes which setting applies.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option unconditionally; only an explicit Hide or an
                    ' unknown result hides it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Y" choice, keyed "PupilID_BeenInCare_Yes", with the same rules as the
    ''' other two options.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LK View:TimeInCare
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Placeholder text at design time, so the FlatData check sees a non-empty value.
            If Bootstrapper.IsDesignMode = True Then
                Return "(TimeInCare Value)"
            Else
                ' Free text of up to 50 characters per MaxLength; Nothing for an unlinked pupil.
                Return PupilID_PupilLK?.TimeInCare
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_TimeInCare.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "TimeInCare" with default "Time In Care".
            If UserGetLabelDsc("PupilID_TimeInCare", RtnString) = False Then
                Return GetLanguageString("TimeInCare", "Time In Care")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' A Nothing value equals "" under Visual Basic string comparison, so an
                        ' unlinked pupil hides this field in FlatData mode.
                        If PupilID_TimeInCare = "" Then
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
    ''' LK View:YoungCarer
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            ' Design mode returns False, the same value a missing record produces below.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' If(…, False) turns a Nothing from ?. into False, so an unlinked pupil reads as
                ' not a young carer.
                Return If(PupilID_PupilLK?.YoungCarer, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_YoungCarer.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "YoungCarer" with default "Young Carer".
            If UserGetLabelDsc("PupilID_YoungCarer", RtnString) = False Then
                Return GetLanguageString("YoungCarer", "Young Carer")
            Else
                Return RtnString
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness rule here because False is a real answer. When the hook returns
    ''' Notspecified the field shows in every view mode, FlatData included.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LK View:Contact1ID
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' Fixed Guid at design time, so PupilID_Contact1ID_Visible stays True in designers.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when no pupil record is linked or Contact1ID holds no value.
                Return PupilID_PupilLK?.Contact1ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Contact1ID.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Contact1ID" with default "Contact 1 ID".
            If UserGetLabelDsc("PupilID_Contact1ID", RtnString) = False Then
                Return GetLanguageString("Contact1ID", "Contact 1 ID")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' In FlatData mode the contact field is hidden only when no Contact1ID is
                        ' present.
                        If PupilID_Contact1ID Is Nothing Then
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
    ''' LK View:Contact2ID
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            ' Fixed Guid at design time, so the field stays visible in designers.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when no pupil record is linked or Contact2ID holds no value.
                Return PupilID_PupilLK?.Contact2ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Contact2ID.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Contact2ID" with default "Contact 2 ID".
            If UserGetLabelDsc("PupilID_Contact2ID", RtnString) = False Then
                Return GetLanguageString("Contact2ID", "Contact 2 ID")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' In FlatData mode the field is hidden only when Contact2ID is Nothing.
                        If PupilID_Contact2ID Is Nothing Then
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
    ''' LK View:Contact1RelationshipType
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            ' Design-time placeholder, non-Nothing, so the field stays visible.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing for an unlinked pupil or an empty Contact1RelationshipType.
                Return PupilID_PupilLK?.Contact1RelationshipType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Contact1RelationshipType.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Contact1RelationshipType" with default "Contact 1
            ' Relationship Type".
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", RtnString) = False Then
                Return GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' The relationship type is judged on its own Guid?, so it can show in
                        ' FlatData mode even when Contact1ID is hidden, and the reverse.
                        If PupilID_Contact1RelationshipType Is Nothing Then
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
    ''' LK View:Contact2RelationshipType
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            ' Design-time placeholder, non-Nothing, so the field stays visible.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing for an unlinked pupil or an empty Contact2RelationshipType.
                Return PupilID_PupilLK?.Contact2RelationshipType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_Contact2RelationshipType.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "Contact2RelationshipType" with default "Contact 2
            ' Relationship Type".
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", RtnString) = False Then
                Return GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' This check does not depend on Contact2ID; each contact field's
                        ' visibility is decided separately.
                        If PupilID_Contact2RelationshipType Is Nothing Then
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
    ''' LK View:EducationEstablishment
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            ' Placeholder text at design time, so the field shows in designers.
            If Bootstrapper.IsDesignMode = True Then
                Return "(EducationEstablishment Value)"
            Else
                ' Text of up to 250 characters per MaxLength; Nothing when no pupil record is
                ' linked.
                Return PupilID_PupilLK?.EducationEstablishment
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for lookup field PupilID_EducationEstablishment.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim RtnString As String = ""
            ' Hook first, then language key "EducationEstablishment" with default "Education
            ' Establishment".
            If UserGetLabelDsc("PupilID_EducationEstablishment", RtnString) = False Then
                Return GetLanguageString("EducationEstablishment", "Education Establishment")
            Else
                Return RtnString
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.PageViewMode.FlatData Then
                        ' Both Nothing and a blank establishment name compare equal to "", so
                        ' either one hides the field in FlatData mode.
                        If PupilID_EducationEstablishment = "" Then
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
    ''' LK View:ContactShareInfoQuestionDate
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' At design time a string literal is returned into a Date? property. Visual Basic
            ' converts it to Date implicitly, which compiles only with strict type checking off.
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            Else
                ' Nothing when the pupil record is missing or the question date is unset.
                Return PupilID_PupilLK?.ContactShareInfoQuestionDate
            End If
        End Get
    End Property
#End Region

End Class
