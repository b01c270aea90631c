' Exposes fields of the pupil reached through PupilID_PupilLK as read-only properties, each with a
' label and a visibility flag, and for two fields a formatted text. Each value getter returns a
' fixed sample in design mode. Otherwise it reads PupilID_PupilLK once and returns Nothing when no
' pupil is linked. Label, formatted and visibility getters first ask a user-code hook
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and only fall back to built-in
' rules when the hook gives no answer. Nothing is cached, so each getter recomputes from
' PupilID_PupilLK and ViewMode on every read, and the Visible getters call the value getters in
' Detail mode.
Imports System.Threading
Imports Tortenix.Xperios.TortenixCoreEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models.ModelEnums
Imports VelneNor.SDK
Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Each field below has the same set of members: a value, an optional _Formatted, a _Label and
    ''' a _Visible. All of them are keyed by the same literal "PupilID_" name string.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Label() As String
        Get
            ' Result starts empty. When UserGetLabelDsc returns True, whatever it left in Result
            ' is returned as is, even if that is still the empty string, and the language lookup
            ' is skipped.
            Dim Result As String = ""
            ' A label from UserGetLabelDsc takes precedence. Otherwise the language key
            ' "Disability1" is looked up, with "Disability 1" as the fallback text. The override
            ' key carries the "PupilID_" prefix, but the language key does not.
            If Not UserGetLabelDsc("PupilID_Disability1", Result) Then
                Result = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If

            ' Every label getter below has this shape. Only the hook key and the language key
            ' change, so a new field's label needs both literals typed to match its property name.
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' No result is stored. Each read repeats the override call and, in Detail mode, a fresh read
    ''' of PupilID_Disability1.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible() As Boolean
        Get
            ' This visibility rule is shared by the fields below. A Hide or Show from
            ' UserCodeCheckVisibility always wins. With no override, Detail mode hides the field
            ' when it has no value, and every other view mode shows it. Any other enum value hides
            ' it.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability1")
                ' The override is tested before ViewMode is looked at. Hide therefore removes the
                ' field in Detail mode even when it has a value, and also in design mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Detail mode hides empty values. Other view modes fall through and show
                    ' the field even when it is empty.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' HasValue is False both for an empty column and when PupilID_PupilLK is
                        ' Nothing, so either case hides the field here.
                        If (Me.PupilID_Disability1.HasValue = False) Then
                            ' For example, in Detail view with no override and an empty
                            ' PupilID_Disability1, this returns False. The same state in any other
                            ' view mode reaches the outer Return True.
                            Return False
                        End If
                        Return True
                    End If
                    ' On this path the value getter is never called, so its cost and its result
                    ' play no part outside Detail mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to column Disability2 of tblPupil. The name
    ''' strings passed to UserGetLabelDsc and UserCodeCheckVisibility are literals, so renaming this
    ''' property does not rename them.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            ' The designer gets a fixed non-null Guid. HasValue is then True, and the Detail-mode
            ' visibility test keeps the field shown.
            If (Bootstrapper.IsDesignMode) Then
                ' Design mode returns before PupilID_PupilLK is read, so the designer never needs
                ' a loaded pupil or a data connection to render this field.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Every read goes back to PupilID_PupilLK. When no linked pupil is loaded, the Guid?
            ' comes back as Nothing.
            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            ' Return Nothing from a Guid? getter yields an empty nullable, not a default Guid.
            ' Callers see HasValue False, which is what the Detail-mode test relies on.
            If (retVal Is Nothing) Then Return Nothing
            ' The pupil is read into a local once, so the null check and this member read use the
            ' same object. If the linked pupil's Disability2 is itself empty, the result matches
            ' the no-pupil case and callers cannot tell the two apart.
            Return retVal.Disability2
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", Result) Then
                ' With no hook override, the label comes from the language key "Disability2". The
                ' text "Disability 2" is used when that key has no entry.
                Result = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible() As Boolean
        Get
            ' With no override and in Detail mode, this calls PupilID_Disability2 above. The
            ' design-time Guid or the linked pupil's value then decides the result.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        If (Me.PupilID_Disability2.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability3 through Disability8 repeat the Disability2 getter line for line and differ only
    ''' in the column they read. A change to one of them normally has to be repeated in all six,
    ''' along with their labels and visibility.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' An empty Disability3 on a loaded pupil comes back as an empty Guid?, the same as
            ' when no pupil is linked.
            Return retVal.Disability3
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", Result) Then
                Result = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible() As Boolean
        Get
            ' The key string must match the one used in the label getter and in any user code, or
            ' an override for this field is silently ignored.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        If (Me.PupilID_Disability3.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments are metadata only. The getter does not read them, so changing the
    ''' table or column name here does not change which member of LKPupilViewModel is returned.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' PupilID_PupilLK is read once per call. Between two reads, such as the value read
            ' inside PupilID_Disability4_Visible and a later binding read, the linked pupil may
            ' differ.
            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            Return retVal.Disability4
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", Result) Then
                Result = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' Only HasValue is tested, so any stored Guid counts as present. No check
                        ' is made that it refers to an existing lookup row.
                        If (Me.PupilID_Disability4.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Reading into a local keeps the null test and the Disability5 read on one object,
            ' even if PupilID_PupilLK would return another instance on a second call.
            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            Return retVal.Disability5
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", Result) Then
                Result = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
        Get
            ' Apart from the key string, this Select Case is identical to the other Guid? fields.
            ' Hide and Show short-circuit before any data is read.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        If (Me.PupilID_Disability5.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' Disability6 is passed through without conversion beyond what the Guid? return type
            ' requires.
            Return retVal.Disability6
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", Result) Then
                Result = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
        Get
            ' Example: in Detail view with no override, a pupil with Disability6 set gives True,
            ' and a pupil without it gives False. In List or any other view mode, both give True.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        If (Me.PupilID_Disability6.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' The value is read fresh from the linked pupil on every access, so a binding shows a
            ' new Disability7 only when something makes it read the property again.
            Return retVal.Disability7
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", Result) Then
                Result = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        If (Me.PupilID_Disability7.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability8 is the last of the eight disability slots. Each slot has its own label,
    ''' visibility key and column, and none of them refers to another.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            Return retVal.Disability8
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", Result) Then
                Result = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' In design mode the fixed Guid makes HasValue True, so Disability8 shows
                        ' in a Detail-mode designer view unless an override hides it.
                        If (Me.PupilID_Disability8.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The return type is a plain Integer, so this field has no separate empty state. The value 0
    ''' stands in for both a stored zero and a missing pupil.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Design time returns 1 so the offset is nonzero and passes the Detail-mode visibility
            ' check.
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            ' The property is Integer, so Nothing here becomes 0. To callers, a missing linked
            ' pupil and a stored offset of 0 read the same.
            If (retVal Is Nothing) Then Return Nothing
            ' Negative offsets pass through unchanged. Any non-zero value counts as present in the
            ' Detail-mode visibility test.
            Return retVal.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", Result) Then
                ' The language key has no "PupilID_" prefix, while the override key on the line
                ' above does. A translation entry keyed "SchoolYearOffset" may therefore be shared
                ' with other views that use the same key.
                Result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
        Get
            ' Example: in Detail view with no override, a linked pupil whose offset is 0 is
            ' hidden. The same pupil in a non-Detail view shows, with 0 displayed, because the
            ' value is never tested there.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' Comparing an Integer with Nothing tests against 0. In Detail mode an
                        ' offset of 0 is hidden just like a missing pupil, while 1 or -1 still
                        ' show.
                        If (Me.PupilID_SchoolYearOffset = Nothing) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the one-letter codes that PupilID_BeenInCare_Formatted maps. The getter
    ''' itself does not check length or content.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The design-time code "N" formats as "No" in PupilID_BeenInCare_Formatted.
                Return "N"
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' The raw stored code is returned, not display text. The mapping to words lives only
            ' in PupilID_BeenInCare_Formatted.
            Return retVal.BeenInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Formatted() As String
        Get
            ' If UserGetFormattedValue returns True, the built-in mapping below is skipped
            ' entirely. Whatever the hook left in Result is returned, including the starting empty
            ' string.
            Dim Result As String = ""
            ' A formatted value from UserGetFormattedValue wins. The built-in mapping below runs
            ' only when that call returns False.
            If Not UserGetFormattedValue("PupilID_BeenInCare", Result) Then
                ' A missing value and any code not listed below both end as an empty string, never
                ' as a raw code.
                If (Me.PupilID_BeenInCare Is Nothing) Then
                    ' This assignment keeps Nothing from leaving the getter, so the formatted text
                    ' is always a string, even when no pupil is linked.
                    Result = ""
                Else
                    ' The stored codes are the single letters N, P and Y, which matches MaxLength
                    ' 1 on the column. Only these three map to text.
                    Select Case Me.PupilID_BeenInCare
                        Case "N"
                            Result = "No"
                        Case "P"
                            Result = "Prefer not to say"
                        Case "Y"
                            Result = "Yes"
                        Case Else
                            Result = ""
                    End Select
                End If
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", Result) Then
                Result = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible() As Boolean
        Get
            ' Visibility tests the raw code, not the formatted text. An unmapped code such as "X"
            ' is non-empty, so the field shows in Detail mode while its formatted text is blank.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' VB string equality treats Nothing as equal to "". This hides the field
                        ' in Detail mode both when the stored code is empty and when there is no
                        ' linked pupil.
                        If (Me.PupilID_BeenInCare = "") Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_No_Visible() As Boolean
        Get
            ' The per-option visibility for the BeenInCare choices has no Detail-mode test. With
            ' no override, each choice is always shown, even when the field itself is hidden.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_BeenInCare_No")
                ' Each option key is "PupilID_BeenInCare_" plus the option name. These getters
                ' never consult PupilID_BeenInCare_Visible, so user code that hides the field must
                ' hide the options separately if they are shown on their own.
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

    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible() As Boolean
        Get
            ' The override key is spelled "PerferNotToSay". User code must use that exact spelling
            ' to hide or show this option.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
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

    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible() As Boolean
        Get
            ' Yes is checked on its own key. Hiding it leaves the No option and the
            ' prefer-not-to-say option under their own rules.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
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
    ''' The field is free text with MaxLength 50. This file defines no _Formatted getter for it, so
    ''' the raw string from the linked pupil is the value exposed.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The design-time placeholder is non-empty, so the Detail-mode visibility test
                ' shows the field in the designer.
                Return "(TimeInCare Value)"
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' A value made only of spaces is not equal to "", so it counts as present and shows in
            ' Detail mode.
            Return retVal.TimeInCare
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_TimeInCare", Result) Then
                ' The label follows the shared pattern, with the override key "PupilID_TimeInCare"
                ' and the language key "TimeInCare".
                Result = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible() As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' Nothing and "" both compare equal to "". A blank value and a missing
                        ' pupil each hide the field in Detail mode.
                        If (Me.PupilID_TimeInCare = "") Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' Design time returns False. The field still shows, because its visibility has no
                ' emptiness test.
                Return False
            End If

            ' The value is read through the same PupilID_PupilLK local pattern as the other
            ' fields, but the Boolean return type removes the no-pupil state.
            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            ' Nothing converts to False for a Boolean. A missing linked pupil therefore reads as
            ' not a young carer, not as unknown.
            If (retVal Is Nothing) Then Return Nothing
            ' A loaded pupil with YoungCarer False and no pupil at all both return False. The
            ' visibility getter below hides neither.
            Return retVal.YoungCarer
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_YoungCarer", Result) Then
                Result = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible() As Boolean
        Get
            ' A Hide override is the only way to remove this field from a Detail view, since the
            ' built-in rule never hides it.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no emptiness test here, unlike the other fields, because False is a
                    ' real answer. With no override the field shows in every view mode.
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact1ID and Contact2ID pair with Contact1RelationshipType and Contact2RelationshipType
    ''' below. Each has its own visibility, so a contact can show while its relationship type is
    ''' hidden.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            ' Design mode returns the same fixed Guid used for the disability fields, so HasValue
            ' is True and the contact shows in a Detail-mode designer view.
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' Contact1ID is a Guid? reference passed through unchanged. This getter does not look
            ' up or validate the contact it points to.
            Return retVal.Contact1ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1ID", Result) Then
                Result = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible() As Boolean
        Get
            ' The key "PupilID_Contact1ID" is shared by this visibility check and the label
            ' override. User code that targets one field uses the same string for both hooks.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' Contact IDs follow the Disability rule. A missing linked pupil or an
                        ' unset contact hides the field in Detail mode.
                        If (Me.PupilID_Contact1ID.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' As with Contact1ID, a missing pupil and an unset second contact both give an empty
            ' Guid?.
            Return retVal.Contact2ID
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", Result) Then
                Result = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible() As Boolean
        Get
            ' Contact2ID's visibility does not depend on Contact1ID. A second contact can show
            ' while the first is hidden.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        If (Me.PupilID_Contact2ID.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The relationship type is read as a separate column from Contact1ID. Nothing here ties the
    ''' two together, so a relationship type can be present without a contact and still show in
    ''' Detail mode.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' The value is the stored Guid? as is. Turning it into readable text is not done in
            ' this file.
            Return retVal.Contact1RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", Result) Then
                Result = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible() As Boolean
        Get
            ' Example: in Detail view with no override, a pupil with Contact1ID set but no
            ' Contact1RelationshipType shows the contact and hides this field.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' This is hidden in Detail mode when no relationship type is stored,
                        ' whether or not the contact itself shows.
                        If (Me.PupilID_Contact1RelationshipType.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' Contact2RelationshipType follows the same pass-through rule, returning an empty
            ' Guid? when no pupil is linked.
            Return retVal.Contact2RelationshipType
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", Result) Then
                Result = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible() As Boolean
        Get
            ' This is the same rule as Contact1RelationshipType, keyed on the second contact's
            ' relationship type only.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        If (Me.PupilID_Contact2RelationshipType.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 250 is metadata for editors. The getter returns whatever string the linked pupil
    ''' holds, without trimming or truncation.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' The design-time placeholder is non-empty, so the field shows in a Detail-mode
                ' designer view.
                Return "(EducationEstablishment Value)"
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' Like TimeInCare, a blank or missing establishment reaches callers as the stored
            ' string or as Nothing. The Detail-mode test treats both as empty.
            Return retVal.EducationEstablishment
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_EducationEstablishment", Result) Then
                Result = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
        Get
            ' A value made only of spaces is not "", so it still shows in Detail mode.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' Nothing and "" both compare equal to "". A blank establishment and a
                        ' missing pupil each hide the field in Detail mode.
                        If (Me.PupilID_EducationEstablishment = "") Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If (Bootstrapper.IsDesignMode) Then
                ' CDate parses the string under the current culture's rules. The result feeds both
                ' the _Formatted getter and the Visible getter in design mode.
                Return CDate("01-Jan-2000")
            End If

            Dim retVal As LKPupilViewModel = PupilID_PupilLK
            If (retVal Is Nothing) Then Return Nothing
            ' Any time-of-day part on the stored date is kept here, but the formatted text below
            ' shows only day, month and two-digit year.
            Return retVal.ContactShareInfoQuestionDate
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
        Get
            Dim Result As String = ""
            ' When the hook returns True, culture-based formatting is skipped and the hook's
            ' Result is returned unchanged.
            If Not UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", Result) Then
                ' An empty date leaves Result as "", so the formatted text is blank rather than a
                ' placeholder.
                If (Me.PupilID_ContactShareInfoQuestionDate.HasValue) Then
                    ' Formatting uses the current UI culture, so the month abbreviation follows
                    ' it. The design-time value of 1 January 2000 gives "01-Jan-00" under an
                    ' English culture. The two-digit year drops the century.
                    Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
                End If
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", Result) Then
                Result = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
        Get
            ' Visibility tests the date itself, not the formatted text. A hook that returns a
            ' blank formatted value does not hide the field.
            Select Case MyBase.UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Detail) Then
                        ' When the date is missing, Detail mode hides it, and
                        ' PupilID_ContactShareInfoQuestionDate_Formatted is "" as well.
                        If (Me.PupilID_ContactShareInfoQuestionDate.HasValue = False) Then
                            Return False
                        End If
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
