' Exposes fields of the pupil record linked to an exam record as read-only view-model properties,
' each paired with a label property and usually a visibility property that a form can bind to.
' Values are read from PupilID_PupilLK through null-conditional access, except in design mode,
' where fixed sample values are returned without touching the record. Labels and visibility first
' ask the user-code hooks UserGetLabelDsc and UserCodeCheckVisibility, keyed by the property name
' as literal text, and fall back to built-in rules only when the hook supplies nothing. The
' fallback visibility rule reads ViewMode and, on the create-new screen, hides fields whose value
' counts as empty, so value and visibility both depend on the same linked pupil record.
Imports Tortenix.Xperios.ClientModels
Imports Tortenix.Xperios.Common
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

Partial Public Class ExamRecordViewModel

#Region "View Model Scalar Fields"

#Region "PupilID_UPID"

    ''' <summary>
    ''' Visibility for the pupil's UPID. It reads the PupilID_UPID value property through Me, so
    ''' that value getter runs again each time visibility is evaluated, and its result decides
    ''' visibility only on the create-new screen.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            ' The hook is asked first, with the field name passed as a literal string; the key
            ' does not follow a rename of the property, so any change to the name must be copied
            ' into this text by hand.
            Select Case Me.UserCodeCheckVisibility("PupilID_UPID")
                ' An explicit Hide from user code wins over every view-mode rule below, including
                ' a field that has a value.
                Case CheckVisibilityEnum.Hide
                    Return False
                ' An explicit Show likewise wins even on the create-new screen when the value is
                ' empty.
                Case CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only hook result that falls through to the built-in rule
                ' based on ViewMode.
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' On the create-new screen an empty value hides the field. VB string
                        ' equality treats Nothing as equal to "", so both a null UPID and a
                        ' missing pupil record hide it: Nothing gives False, while a non-empty
                        ' code such as "A123" gives True.
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_UPID = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every view mode other than CreateNew shows the field whatever its value,
                        ' including an empty one.
                        Case Else
                            Return True
                    End Select
                ' Any hook result other than the three handled above hides the field, so a new
                ' CheckVisibilityEnum member defaults to hidden everywhere in this file.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_SEND"

    ''' <summary>
    ''' The attribute ties this property to the SEND column of tblPupil. There is no setter, so the
    ''' property only reflects the linked pupil and cannot change it.
    ''' </summary>
    <VSEditor("tblPupil", "SEND")>
    Public ReadOnly Property PupilID_SEND As Boolean
        Get
            ' In the designer no pupil record is loaded, so a fixed False is returned instead of
            ' reaching PupilID_PupilLK.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The ?. operator turns this into a nullable Boolean that is Nothing when
                ' PupilID_PupilLK is Nothing; that result is then converted to the non-nullable
                ' Boolean return type.
                Return PupilID_PupilLK?.SEND
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-code label takes priority: when UserGetLabelDsc returns True, whatever result holds
    ''' after that call is returned, even if it is still "". Only a False return falls through to
    ''' the language lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_SEND", result) Then
                Return result
            End If
            ' The language lookup receives a key and readable English text as a pair; every label
            ' in this file follows that pattern, here with the key and the text both "SEND".
            Return XperiosLanguage.GetLanguageString("SEND", "SEND")
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields have no empty state, so the default rule shows them in every view mode. The
    ''' inner Select Case has only a Case Else branch, so the actual ViewMode value never changes
    ''' the result.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SEND")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_LookedAfterChild"

    ''' <summary>
    ''' Maps to the LookedAfterChild column of tblPupil and follows the same read-only pattern as
    ''' SEND.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Same null-conditional read as SEND; the nullable result is converted to the
                ' Boolean return type.
                Return PupilID_PupilLK?.LookedAfterChild
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key "LookedAfterChild" differs from its default text "Looked After Child"; the
    ''' key, not the spaced text, is what a translation entry must match.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_LookedAfterChild", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code hides it; like the other Boolean fields it is never hidden on the
    ''' create-new screen for being False.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Adult"

    ''' <summary>
    ''' Maps to the Adult column of tblPupil; design mode returns False, as it does for every
    ''' Boolean field in this file.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.Adult
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label lookup with key "Adult"; a user-code label for "PupilID_Adult" overrides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Adult", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Adult", "Adult")
        End Get
    End Property

    ''' <summary>
    ''' Same unconditional default as the other Boolean fields: a False value still shows on the
    ''' create-new screen.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Adult")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_DisabilityNote"

    ''' <summary>
    ''' The attribute records a MaxLength of 10000 for the DisabilityNote column; this getter itself
    ''' does not truncate or check the length.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            ' Design mode returns fixed sample text so the designer has non-empty content to lay
            ' out.
            If Bootstrapper.IsDesignMode Then
                Return "(DisabilityNote Value)"
            Else
                ' Yields Nothing when no pupil is linked or the note is null; the visibility check
                ' below compares against "" and treats both the same.
                Return PupilID_PupilLK?.DisabilityNote
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_DisabilityNote", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
        End Get
    End Property

    ''' <summary>
    ''' Same three-step rule as UPID: user override, then CreateNew hides an empty or null note,
    ''' then every other mode shows.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_DisabilityNote = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability1"

    ''' <summary>
    ''' Disability1 through Disability8 are eight nullable Guid slots read the same way; each is
    ''' Nothing when that slot is empty or when no pupil is linked.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' A fixed Guid is parsed and returned in design mode, so HasValue is True in the
            ' designer and the field counts as filled.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Guid? to Guid? needs no conversion, so a missing pupil simply yields Nothing
                ' here.
                Return PupilID_PupilLK?.Disability1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability1", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid fields are judged empty by HasValue instead of comparing to "". On the
    ''' create-new screen a filled slot shows and an empty slot or missing pupil hides; other modes
    ''' always show.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability1")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability1.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability2"

    ''' <summary>
    ''' Second disability slot, mapped to the Disability2 column; its value, label and visibility
    ''' follow Disability1 exactly, with "Disability2" as both column name and hook key.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Disability2
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability2", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
        End Get
    End Property

    ''' <summary>
    ''' The HasValue test on Disability2 decides visibility only when user code returns Notspecified
    ''' and the view is CreateNew.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability2")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability2.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability3"

    ''' <summary>
    ''' Third disability slot, mapped to Disability3 with the same nullable Guid handling.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Disability3
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability3", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
        End Get
    End Property

    ''' <summary>
    ''' Create-new visibility depends on Disability3 alone; it does not consider whether the earlier
    ''' slots are filled, so slot 3 can show while slots 1 and 2 are hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability3")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability3.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability4"

    ''' <summary>
    ''' Fourth disability slot, mapped to the Disability4 column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Disability4
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability4", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
        End Get
    End Property

    ''' <summary>
    ''' Same HasValue-based create-new rule, keyed "PupilID_Disability4" for the user-code hook.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability4")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability4.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability5"

    ''' <summary>
    ''' Fifth disability slot, mapped to the Disability5 column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Disability5
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability5", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
        End Get
    End Property

    ''' <summary>
    ''' Each slot's visibility is evaluated on its own; hiding one slot through user code has no
    ''' effect on the others.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability5")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability5.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability6"

    ''' <summary>
    ''' Sixth disability slot, mapped to the Disability6 column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Disability6
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability6", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other slots: hidden on the create-new screen only when Disability6 has no
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability6")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability6.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability7"

    ''' <summary>
    ''' Seventh disability slot, mapped to the Disability7 column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Disability7
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability7", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
        End Get
    End Property

    ''' <summary>
    ''' Create-new visibility follows Disability7.HasValue; other view modes show it
    ''' unconditionally.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability7")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability7.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Disability8"

    ''' <summary>
    ''' Eighth and last disability slot, mapped to the Disability8 column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Disability8
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Disability8", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
        End Get
    End Property

    ''' <summary>
    ''' Same HasValue rule; with all eight slots empty on the create-new screen, every disability
    ''' field is hidden unless user code returns Show.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Disability8")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Disability8.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_SchoolYearOffset"

    ''' <summary>
    ''' Integer field mapped to the SchoolYearOffset column; unlike the strings and Guids it has no
    ''' null state of its own.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' Design mode returns 1 rather than 0, so the field counts as filled under the
            ' create-new rule below.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The ?. read produces a nullable Integer, which is converted to the Integer
                ' return type.
                Return PupilID_PupilLK?.SchoolYearOffset
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_SchoolYearOffset", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Zero is the empty marker for this numeric field on the create-new
                        ' screen: an offset of 0 hides it while 1 or -1 shows it, so a stored
                        ' offset of 0 is treated the same as no value.
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_SchoolYearOffset = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_BeenInCare"

    ''' <summary>
    ''' Single-character code column BeenInCare, MaxLength 1; the codes this file understands are N,
    ''' P and Y, translated to text in the formatted property below.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns the code "N", which the formatted property shows as "No".
            If Bootstrapper.IsDesignMode Then
                Return "N"
            Else
                Return PupilID_PupilLK?.BeenInCare
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter code into display text. A user-code formatted value from
    ''' UserGetFormattedValue takes precedence whenever that call returns True.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim result As String = ""
            If Me.UserGetFormattedValue("PupilID_BeenInCare", result) Then
                Return result
            End If

            ' Nothing is mapped to "" before Select Case, so a missing pupil or null code never
            ' reaches the code mapping.
            If PupilID_BeenInCare Is Nothing Then Return ""

            ' Worked cases: "Y" returns "Yes", "P" returns "Prefer not to say". These texts are
            ' literal English and do not go through XperiosLanguage, unlike the labels.
            Select Case PupilID_BeenInCare
                Case "N" : Return "No"
                Case "P" : Return "Prefer not to say"
                Case "Y" : Return "Yes"
                ' Any other code, for example "X", yields "" rather than the raw code, so unknown
                ' codes display as blank.
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label lookup with key "BeenInCare" and default "Been In Care"; it labels the field as a
    ''' whole, not the individual options.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_BeenInCare", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
        End Get
    End Property

    ''' <summary>
    ''' The create-new rule tests the raw code, not the formatted text, so any non-empty code, even
    ''' one the formatted property shows as blank, keeps the field visible.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_BeenInCare = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the individual No option. Unlike the field-level property it has no ViewMode
    ''' rule: Notspecified always shows it, and only Hide or an unhandled hook result hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The option stays visible even when the field-level
                    ' PupilID_BeenInCare_Visible is False, because the two properties are
                    ' evaluated independently.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key is spelled "PupilID_BeenInCare_PerferNotToSay", exactly as the property name;
    ''' user code must use this same spelling to affect it.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third option visibility, for the Yes choice; like the other two it ignores both the current
    ''' code and the view mode.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_TimeInCare"

    ''' <summary>
    ''' Free-text column TimeInCare with a recorded MaxLength of 50; design mode returns fixed
    ''' sample text.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TimeInCare Value)"
            Else
                Return PupilID_PupilLK?.TimeInCare
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_TimeInCare", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
        End Get
    End Property

    ''' <summary>
    ''' Create-new rule compares against "", so a null TimeInCare or a missing pupil hides the field
    ''' there; other modes show it.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_TimeInCare")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_TimeInCare = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_YoungCarer"

    ''' <summary>
    ''' Maps to the YoungCarer column; design mode returns False like the other Boolean fields.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return PupilID_PupilLK?.YoungCarer
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_YoungCarer", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
        End Get
    End Property

    ''' <summary>
    ''' Always shown unless user code says otherwise; a False value does not hide it on the
    ''' create-new screen.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_YoungCarer")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Contact1ID"

    ''' <summary>
    ''' Nullable Guid mapped to Contact1ID; design mode returns a fixed Guid, so HasValue is True
    ''' there.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Contact1ID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1ID", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
        End Get
    End Property

    ''' <summary>
    ''' Create-new visibility depends only on Contact1ID.HasValue, read from the linked pupil
    ''' through the value property.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact1ID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Contact1ID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Contact2ID"

    ''' <summary>
    ''' Nullable Guid mapped to Contact2ID, read exactly like Contact1ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return PupilID_PupilLK?.Contact2ID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact2ID", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
        End Get
    End Property

    ''' <summary>
    ''' Contact2ID's visibility is independent of Contact1ID: the second contact can show while the
    ''' first is hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilID_Contact2ID")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.CreateNew
                            'Hide from Create New screen when field has no value, otherwise show
                            If Me.PupilID_Contact2ID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID_Contact1RelationshipType"

    ''' <summary>
    ''' Nullable Guid mapped to Contact1RelationshipType; design mode returns a fixed Guid,
    ''' otherwise Nothing when no pupil is linked or the type is unset.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Read through ?. like every other field here, so a missing pupil yields Nothing
                ' instead of an error.
                Return PupilID_PupilLK?.Contact1RelationshipType
            End If
        End Get
    End Property

    ''' <summary>
    ''' This field has a value and a label but no visibility property in this file, so it has no
    ''' create-new hiding rule of its own here.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", result) Then
                Return result
            End If
            ' Key "Contact1RelationshipType" with default "Contact 1 Relationship Type"; a
            ' user-code label for "PupilID_Contact1RelationshipType" overrides it.
            Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
        End Get
    End Property

#End Region

#End Region

End Class
