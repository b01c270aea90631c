' Exposes read-only details of the pupil linked to a tuition invite, each read through the
' PupilID_PupilLK lookup object, so a form can bind to pupil fields without keeping its own copy.
' Most fields come as a set of three properties: the value, a Label text and a Visible flag.
' BeenInCare also has a Formatted text and one visibility flag per option. Every Label, Visible
' and Formatted getter first asks a user-code hook keyed by the prefixed property name, and uses
' its built-in rule only when the hook gives no answer. Several built-in visibility rules depend
' on the inherited ViewMode. In designer mode the value getters return fixed sample values instead
' of reading the lookup.
Imports Tortenix.Xperios.Client.Utils
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"
#Region "DB: Fields"
    ''' <summary>
    ''' User code can force this flag with Hide or Show. When it returns Notspecified, the flag is
    ''' True in every view mode. There is no value property for SEND here, so the flag has no
    ''' content test.
    ''' </summary>
    Public ReadOnly Property PupilID_SEND_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEND")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else, so it returns True whatever ViewMode
                    ' is. A Case placed above Case Else would take precedence for that mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Only enum values other than Hide, Show and Notspecified reach this branch, and
                ' they hide the field rather than show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VSEditor records the source table and column. The getter itself only reads the member of the
    ''' same name on PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            ' A designer has no loaded pupil, so a fixed sample is returned before the lookup
            ' object is touched.
            If Bootstrapper.IsDesignMode Then Return False

            ' The ?. operator avoids dereferencing the lookup object when PupilID_PupilLK is
            ' Nothing.
            Return PupilID_PupilLK?.LookedAfterChild
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is given ret to fill in. Only when the hook returns False is the localized
    ''' string for the bare key LookedAfterChild used, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", ret) Then
                Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Boolean fields have no content test in View mode, so a False value still shows. Only a Hide
    ''' from user code removes this field.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            ' The designer preview shows this flag as False.
            If Bootstrapper.IsDesignMode Then Return False

            Return PupilID_PupilLK?.Adult
        End Get
    End Property
    ''' <summary>
    ''' The hook and the language store use different keys. The hook is asked with the prefixed name
    ''' PupilID_Adult, while XperiosLanguage is asked with the bare column name Adult.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", ret) Then
                Return XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Unless overridden, this flag is visible in every mode, as with the other Boolean fields read
    ''' from the lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a MaxLength of 10000. This read-only getter neither trims nor checks
    ''' the length of the text it returns.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            ' The design sample is a readable placeholder, so the designer shows filled text for
            ' layout.
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"

            ' This returns Nothing when the lookup object is missing, and the View-mode test in
            ' PupilID_DisabilityNote_Visible treats Nothing as blank.
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_DisabilityNote", ret) Then
                Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Text fields get a content test, but only in View mode. In any other mode the field shows
    ''' even when empty, so it can still be filled in.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' VB's = treats Nothing as equal to an empty string. Trace: the hook
                            ' returns Notspecified, ViewMode is View and the note is Nothing, so
                            ' the test is True and the getter returns False. With a note of "x" it
                            ' returns True.
                            If PupilID_DisabilityNote = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability slots 1 to 8 are nullable Guids read from lookup members of the same names. Each
    ''' slot is handled on its own, with no check that crosses slots.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' The designer gets a fixed sample Guid rather than Nothing.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability1
        End Get
    End Property
    ''' <summary>
    ''' The fallback key Disability1 is the column name without the PupilID_ prefix that the hook
    ''' uses.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability1", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid fields count as empty in View mode only when they are Nothing. Any Guid value
    ''' counts as present, whatever it is.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: the hook returns Notspecified, ViewMode is View and
                            ' Disability1 is Nothing, so the getter returns False. The same state
                            ' in any other mode falls to Case Else and returns True.
                            If PupilID_Disability1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second slot is read the same way as slot 1. The attribute carries no MaxLength, unlike
    ''' the text columns.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability2
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Order of checks: the hook result comes before any content test. Trace: the hook returns Show
    ''' while ViewMode is View and Disability2 is Nothing, and the getter returns True.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' This test calls PupilID_Disability2, so the lookup is read again on
                            ' each evaluation. Nothing in these getters caches values.
                            If PupilID_Disability2 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Slot 3 follows the same read path, including the designer sample.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability3
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Trace: the hook returns Hide, and the getter returns False in every mode, even when
    ''' Disability3 holds a value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: the hook returns Notspecified, ViewMode is anything other
                            ' than View, and Disability3 is Nothing. The getter falls to Case Else
                            ' and returns True, so an empty slot stays on the form.
                            If PupilID_Disability3 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Slot 4 keeps the same read path.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability4
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' The hook key PupilID_Disability4 must match this prefixed name exactly for an override to
    ''' take effect.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Only Nothing hides slot 4 in View mode, so a lookup object that is
                            ' missing hides it as well.
                            If PupilID_Disability4 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Slot 5 uses the same read path as the earlier slots.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability5
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Trace: the hook returns Notspecified, ViewMode is View and Disability5 holds a Guid. The Is
    ''' Nothing test is False, so the getter returns True.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            If PupilID_Disability5 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Slot 6 uses the same read path as the earlier slots.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability6
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Built-in rule for slot 6: hide only when the mode is View and the slot is empty. Otherwise
    ''' it is shown unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            If PupilID_Disability6 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Slot 7 uses the same read path as the earlier slots.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability7
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' The visibility of slot 7 does not depend on slot 6 or slot 8. Each flag tests only its own
    ''' value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            If PupilID_Disability7 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Slot 8 is the last disability slot read from the lookup.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Disability8
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", ret) Then
                Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' As for the other slots, an enum value outside the three handled ones reaches Case Else and
    ''' hides slot 8.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            If PupilID_Disability8 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The offset is a plain Integer, with no MaxLength or range given on the attribute.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            ' The design sample is 1, not 0.
            If Bootstrapper.IsDesignMode Then Return 1

            Return PupilID_PupilLK?.SchoolYearOffset
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", ret) Then
                Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' For this Integer field, zero serves as the empty marker in View mode.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: in View mode with no override, an offset of 0 returns False.
                            ' Offsets of 1 or -1 fail the = 0 test and return True.
                            If PupilID_SchoolYearOffset = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A single-character code column. MaxLength 1 matches the one-letter codes that
    ''' PupilID_BeenInCare_Formatted maps.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' The design sample "N" turns into "No" in the formatted text.
            If Bootstrapper.IsDesignMode Then Return "N"

            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue can supply the display text. Only when it returns False does the
    ''' built-in mapping below run.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("PupilID_BeenInCare", ret) Then
                ' Without a stored code, the formatted text is empty rather than a mapped word.
                If PupilID_BeenInCare Is Nothing Then
                    Return ""
                Else
                    ' Trace: "P" returns "Prefer not to say". A code outside N, P and Y matches no
                    ' Case and falls to the final return. These texts are fixed English strings,
                    ' not looked up through XperiosLanguage as the labels are.
                    Select Case PupilID_BeenInCare
                        Case Is = "N"
                            Return "No"
                        Case Is = "P"
                            Return "Prefer not to say"
                        Case Is = "Y"
                            Return "Yes"
                    End Select
                    ' This is the fallback for any code not in the N/P/Y list.
                    Return ""
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", ret) Then
                Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' The field flag tests the raw code, not the formatted text.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Because VB's = treats Nothing as equal to "", a Nothing code and an
                            ' empty code both hide the field in View mode.
                            If PupilID_BeenInCare = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' These three flags are one per BeenInCare option. Unlike the field flag, they ignore ViewMode
    ''' and the stored code, so without an override each option shows in every mode.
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
    ''' The hook key is spelled PerferNotToSay, as the property is. User code must use this exact
    ''' spelling to address this option.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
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
    ''' The override for the Yes option is separate from the No and PerferNotToSay keys. Hiding one
    ''' option leaves the others as they were.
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
    ''' Free text with a MaxLength of 50 on the attribute. The getter returns it unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' The designer shows a readable placeholder in place of real text.
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"

            Return PupilID_PupilLK?.TimeInCare
        End Get
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_TimeInCare", ret) Then
                Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' The built-in rule matches the other text fields: the field is hidden in View mode when blank
    ''' and shown in all other modes.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: in View mode with no override, a TimeInCare of Nothing or ""
                            ' returns False, and "2 years" returns True.
                            If PupilID_TimeInCare = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean read straight from the lookup, with no formatted text of its own.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return PupilID_PupilLK?.YoungCarer
        End Get
    End Property
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_YoungCarer", ret) Then
                Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' A False YoungCarer value does not hide this field, because the Notspecified branch never
    ''' looks at the value.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid read from the lookup. This getter does not resolve it to any other record.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Contact1ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1ID", ret) Then
                Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            End If
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Contact fields follow the Guid rule: hidden in View mode only when Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Trace: in View mode with no override, a pupil with no first contact
                            ' returns False, and a set Contact1ID returns True.
                            If PupilID_Contact1ID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The second contact reference is read the same way as the first.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Contact2ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", ret) Then
                Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If
            Return ret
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
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' Contact2ID is tested on its own, so a missing first contact does not
                            ' hide the second.
                            If PupilID_Contact2ID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The relationship type for contact 1 is held separately from Contact1ID, and its visibility
    ''' does not depend on whether Contact1ID is set.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Contact1RelationshipType
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", ret) Then
                Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If
            Return ret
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
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode this hides only when the relationship type itself is
                            ' Nothing, even if Contact1ID is set.
                            If PupilID_Contact1RelationshipType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The relationship type for contact 2 is read the same way.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            Return PupilID_PupilLK?.Contact2RelationshipType
        End Get
    End Property
    ''' <summary>
    ''' The fallback text comes from XperiosLanguage under the key Contact2RelationshipType, with
    ''' the English default used when the hook returns False.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", ret) Then
                Return XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If
            Return ret
        End Get
    End Property


#End Region

#End Region

End Class
