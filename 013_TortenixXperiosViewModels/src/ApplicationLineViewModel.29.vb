' Exposes read-only copies of fields from the pupil record reached through PupilID_PupilLK, so an
' application line can show pupil details beside its own data. Most copied fields come as a group:
' a value getter, a _Label getter and a _Visible getter, and some also have a _Formatted getter.
' Value getters use null-conditional access, so a line with no linked pupil yields Nothing, False
' or 0 instead of throwing; design mode returns fixed values without reading the lookup. Label,
' visibility and formatting each ask a user-level hook first and apply the built-in language
' string or ViewMode rule only when that hook gives no answer.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ViewModels.XperiosLanguage

Partial Public Class ApplicationLineViewModel

#Region "Copied Properties"
#Region "PupilID"
    ' The ID of the pupil that the application is due to attend
#Region "UPID"
    ''' <summary>
    ''' The attribute ties this property to the UPID column of tblPupil and records a 50-character
    ''' limit; the getter itself only reads and enforces no length.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            ' The design-mode test comes before the lookup, so a designer surface shows text even
            ' though no pupil record is loaded.
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            ' ?. returns Nothing when PupilID_PupilLK is Nothing, and that Nothing is what the
            ' View-mode test in PupilID_UPID_Visible later compares with "".
            Return PupilID_PupilLK?.UPID
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            ' Label starts empty and is passed to UserGetLabelDsc; when that call reports True,
            ' Label is returned as the call left it.
            Dim Label As String = ""
            ' The fallback asks GetLanguageString for key "UPID" with "UPID" as the default text,
            ' so the key, not the property name, selects the translation.
            If Me.UserGetLabelDsc("PupilID_UPID", Label) = False Then Label = GetLanguageString("UPID", "UPID")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            ' The resolution order is: an explicit Hidden or Visible result from
            ' UserCodeCheckVisibility wins outright, and only Default falls through to the
            ' ViewMode rule below.
            Select Case Me.UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' In View mode an empty field is hidden. In every other ViewMode the field is
                    ' shown regardless of content, so it can still be filled in.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_UPID = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                ' Any CheckVisibilityEnum result other than the three handled values hides the
                ' field, so an unexpected result never shows it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "UPID"

#Region "SEN"
#End Region ' "SEN"

#Region "LookedAfterChild"
    ''' <summary>
    ''' Boolean column of tblPupil; unlike the text fields it has no MaxLength.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            ' Design mode returns False directly, the same value the getter gives when no pupil is
            ' linked.
            If Bootstrapper.IsDesignMode Then Return False
            ' PupilID_PupilLK?.LookedAfterChild is a nullable Boolean, and If(..., False) turns
            ' its Nothing into False, so a line without a pupil reads as not looked after.
            Return If(PupilID_PupilLK?.LookedAfterChild, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_LookedAfterChild", Label) = False Then Label = GetLanguageString("LookedAfterChild", "Looked After Child")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            ' The key "PupilID_LookedAfterChild" matches the one this property's label getter
            ' uses, so one override name governs both.
            Select Case Me.UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Both branches return True, so under Default this flag shows in every
                    ' ViewMode. A False value is not treated as missing data the way an empty
                    ' string is for the text fields.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "LookedAfterChild"

#Region "Adult"
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' As with LookedAfterChild, If(..., False) maps a missing pupil to False, which the
            ' display cannot tell apart from a stored False.
            Return If(PupilID_PupilLK?.Adult, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Adult", Label) = False Then Label = GetLanguageString("Adult", "Adult")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            ' Hidden or Visible from the user hook decides directly; Default always shows because
            ' both ViewMode branches return True.
            Select Case Me.UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' No emptiness test applies in View mode, since a Boolean always has a value
                    ' to show.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Adult"

#Region "DisabilityNote"
    ''' <summary>
    ''' Free-text column with a 10000-character limit recorded on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            ' Returns Nothing when no pupil is linked. The visibility rule below treats that the
            ' same as an empty note.
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim Label As String = ""
            ' Key "DisabilityNote" with default text "Disability Note"; the user hook is consulted
            ' first under "PupilID_DisabilityNote".
            If Me.UserGetLabelDsc("PupilID_DisabilityNote", Label) = False Then Label = GetLanguageString("DisabilityNote", "Disability Note")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_DisabilityNote = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "DisabilityNote"

#Region "Disability1"
    ''' <summary>
    ''' Nullable Guid column, so an unset disability reads as Nothing rather than a default Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing results either from no linked pupil or from an unset Disability1 on the
            ' pupil; both lead to the same display outcome.
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim Label As String = ""
            ' The label key "Disability1" and its default "Disability 1" differ only by the space;
            ' changing the key changes which translation is looked up.
            If Me.UserGetLabelDsc("PupilID_Disability1", Label) = False Then Label = GetLanguageString("Disability1", "Disability 1")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability1"

#Region "Disability2"
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same lookup as Disability1; each of the eight disability slots reads its own column
            ' and is hidden or shown independently.
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability2", Label) = False Then Label = GetLanguageString("Disability2", "Disability 2")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability2"

#Region "Disability3"
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing for a missing pupil or an unset Disability3, like the other slots.
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability3", Label) = False Then Label = GetLanguageString("Disability3", "Disability 3")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability3 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability3"

#Region "Disability4"
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Disability4 through the same null-conditional path, so no pupil gives Nothing.
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability4", Label) = False Then Label = GetLanguageString("Disability4", "Disability 4")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability4 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability4"

#Region "Disability5"
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Disability5; a missing pupil yields Nothing as for the other slots.
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability5", Label) = False Then Label = GetLanguageString("Disability5", "Disability 5")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability5 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability5"

#Region "Disability6"
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Disability6 via PupilID_PupilLK, giving Nothing when no pupil is linked.
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability6", Label) = False Then Label = GetLanguageString("Disability6", "Disability 6")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability6 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability6"

#Region "Disability7"
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Disability7; Nothing when absent.
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability7", Label) = False Then Label = GetLanguageString("Disability7", "Disability 7")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability7 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability7"

#Region "Disability8"
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Disability8, the last of the slots copied here.
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability8", Label) = False Then Label = GetLanguageString("Disability8", "Disability 8")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_Disability8 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "Disability8"

#Region "SchoolYearOffset"
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Design mode returns 1, so under Default in View mode the designer shows the field,
            ' because the test below hides only 0.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing pupil gives 0 through If(..., 0), the same value as a stored offset of
            ' zero.
            Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim Label As String = ""
            If Me.UserGetLabelDsc("PupilID_SchoolYearOffset", Label) = False Then Label = GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_SchoolYearOffset = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "SchoolYearOffset"

#Region "BeenInCare"
    ''' <summary>
    ''' Single-character code column; the _Formatted getter below turns it into readable text.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns "N", so the designer's formatted display reads "No".
            If Bootstrapper.IsDesignMode Then Return "N"
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim Disp As String = ""
            ' The user hook gets first say; only when it reports False does the built-in
            ' code-to-text mapping run.
            If Me.UserGetFormattedValue("PupilID_BeenInCare", Disp) = False Then
                Select Case Me.PupilID_BeenInCare
                    ' A VB string Select Case compares with string equality, so an empty code ""
                    ' also matches Case Nothing and gives "".
                    Case Nothing
                        Return ""
                    ' The returned texts are fixed strings and are not passed through
                    ' GetLanguageString, unlike the labels.
                    Case "N"
                        Return "No"
                    ' For example, a stored "P" returns "Prefer not to say".
                    Case "P"
                        Return "Prefer not to say"
                    Case "Y"
                        Return "Yes"
                    ' Any other code, such as "X", returns "" rather than the raw code.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when UserGetFormattedValue reported True, returning whatever text it
            ' left in Disp.
            Return Disp
        End Get
    End Property


    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim Label As String = ""
            ' Key "BeenInCare" with default "Been In Care"; the hook key "PupilID_BeenInCare" is
            ' shared with the value and formatted getters.
            If Me.UserGetLabelDsc("PupilID_BeenInCare", Label) = False Then Label = GetLanguageString("BeenInCare", "Been In Care")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_BeenInCare = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the "No" option alone. There is no ViewMode rule here: only a Hidden result
    ''' or an unrecognised result from the hook hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            ' The hook key uses the spelling "PupilID_BeenInCare_PerferNotToSay", and an override
            ' must use exactly that string to take effect.
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Default shows the option in every ViewMode, as with the "No" option above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' BeenInCare

#Region "MedicalInformationXML"
    ''' <summary>
    ''' Raw XML text column with a 10000-character limit recorded on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            ' Returns the XML string unchanged; any readable form comes only from the _Formatted
            ' getter below.
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property


    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim Disp As String = ""
            If Me.UserGetFormattedValue("PupilID_MedicalInformationXML", Disp) = False Then 'From DataWrapper, which is from the grid column 
                ' Without an override, the raw XML is passed through
                ' CoreFunctions.FormatXMLContent and its result is returned.
                Disp = CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
            End If
            Return Disp
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim Label As String = ""
            ' Key "MedicalInformationXML" with default "Medical Information XML".
            If Me.UserGetLabelDsc("PupilID_MedicalInformationXML", Label) = False Then Label = GetLanguageString("MedicalInformationXML", "Medical Information XML")
            Return Label
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_MedicalInformationXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "MedicalInformationXML"

#Region "MedicalNotes"
    ''' <summary>
    ''' This region has only a visibility getter. It reads PupilID_MedicalNotes and uses the same
    ''' hook-first, then ViewMode, order as the other fields.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' If not visible in view mode, then just hide because most likely no data set
                        ' otherwise in edit view, show anyway
                        If Me.PupilID_MedicalNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any other mode show this component
                        Return True
                    End If
                ' An unrecognised hook result hides the notes, the same as an explicit Hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region ' "MedicalNotes"

#End Region ' "PupilID"
#End Region ' CopiedProperties

End Class
