' Exposes read-only pupil fields for a group member, each taken from the PupilID_PupilLK lookup,
' with a label and a visibility flag for each field. Value properties return a fixed value in
' design mode and otherwise read the lookup, giving Nothing (or False for the Boolean) when no
' lookup is loaded. Label properties let UserGetLabelDsc supply text first and otherwise fall back
' to XperiosLanguage with a key and default wording. Visibility properties ask
' UserCodeCheckVisibility first; for most fields a Determine answer calls the matching value
' property and, in ViewMode only, hides the field when it has no value. Nothing here writes state,
' so each result is recomputed from the lookup on every read.
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

    Inherits PupilActivityViewModel

#Region "Properties"

    ''' <summary>
    ''' Visibility of the first disability field, decided in layers: UserCodeCheckVisibility decides
    ''' first, and only its Determine answer lets the data decide. The same four-way shape recurs
    ''' for each field below, so a change to this rule usually needs the same change in every
    ''' sibling property.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            ' The key is this property's name without the _Visible suffix, and the sibling
            ' properties use the same naming, so each field gets its own key.
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    ' Only ViewMode checks for an empty value; in any other mode the check is
                    ' skipped and control falls through to True even when the value is Nothing.
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Worked case: ViewMode with PupilID_Disability1 as Nothing returns False,
                        ' while the same Nothing in another mode reaches the Return True below.
                        If PupilID_Disability1 Is Nothing Then
                            Return False
                        End If
                    End If
                    ' Reached for Determine outside ViewMode, or in ViewMode when a value exists.
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Any answer other than the three handled ones hides the field, so a new
                ' CheckVisibilityEnum member would default to hidden here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Value of the second disability code as a nullable GUID. The VSEditor attribute names
    ''' tblPupil and Disability2, and the getter does not read it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            ' In design mode the lookup is bypassed and a fixed parsed GUID is returned, so the
            ' value is never Nothing there and the Determine branch of the matching _Visible
            ' property shows the field.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Outside design mode, a missing PupilID_PupilLK gives Nothing rather than a
            ' null-reference failure; otherwise the lookup's Disability2 is returned as it stands.
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability2)
        End Get
    End Property

    ''' <summary>
    ''' Label text is found in two steps: UserGetLabelDsc may supply it through sRet and report
    ''' success, and when it reports False the language lookup supplies text by key, with the given
    ''' wording as its default.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            ' Initialised to an empty string so sRet has a value before it is handed to
            ' UserGetLabelDsc.
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", sRet) Then
                ' Example: with no user label, key Disability2 is looked up and the fallback
                ' wording Disability 2 is passed with it.
                sRet = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Uses the same layered rule as the first disability field, driven by PupilID_Disability2, so
    ''' a record with no second code is hidden only in ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Disability2 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third disability code. Like the others it is read-only here and is taken from the loaded
    ''' pupil lookup on each access, with no caching.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns Nothing when no lookup is loaded, and the matching _Visible property treats
            ' that as empty in ViewMode.
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability3)
        End Get
    End Property

    ''' <summary>
    ''' Label keys drop the PupilID_ prefix for the language lookup (Disability3) but keep it for
    ''' the user override (PupilID_Disability3).
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Under Determine this calls PupilID_Disability3, so every read repeats the design-mode check
    ''' and the lookup access.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Disability3 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth disability code as a nullable GUID. Nothing means either that no lookup is loaded or
    ''' that it holds no code, and callers of this property cannot tell the two apart.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability4)
        End Get
    End Property

    ''' <summary>
    ''' Whenever UserGetLabelDsc reports True, sRet is returned as it stands after that call, even
    ''' if it is still empty.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Hidden and Visible answers from user code override the data entirely, so an explicit Visible
    ''' shows the field even in ViewMode with no value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Disability4 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth disability code. Because it is read through PupilID_PupilLK every time, a change to
    ''' that lookup shows up on the next read of this property and of its _Visible partner.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability5)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Example: Determine in ViewMode returns True when a fifth code is stored and False when there
    ''' is none.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Disability5 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sixth disability code. Design mode again returns the fixed parsed GUID without touching the
    ''' lookup.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability6)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared rule; an explicit Hidden from user code hides the sixth code even when a
    ''' value is present.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Disability6 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Seventh disability code from the pupil lookup, or Nothing when the lookup is absent.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability7)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' In design mode the value property returns a GUID, so the Determine branch here always yields
    ''' True there.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Disability7 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The last of the disability codes here; its design-mode and lookup handling match the earlier
    ''' seven.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability8)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Disability8 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' School year offset from the pupil lookup; design mode returns 1 without touching it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.SchoolYearOffset)
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Comparing an Integer with Nothing compares it with 0, so in ViewMode an
                        ' offset of exactly 0 hides the field, while 1 or -1 keeps it visible.
                        If PupilID_SchoolYearOffset = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Been-in-care code. The attribute gives maxlength 1, and the formatter below recognises the
    ''' codes N, P and Y.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "BeenInCare", maxlength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns N, which the formatter turns into No.
                Return "N"
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.BeenInCare)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the been-in-care code. UserGetFormattedValue is tried first, and the
    ''' built-in mapping is used only when it reports False.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim sRet As String = ""
            If Not UserGetFormattedValue("PupilID_BeenInCare", sRet) Then
                ' A Nothing code, as when no lookup is loaded, gives an empty string before the
                ' Select runs.
                If PupilID_BeenInCare Is Nothing Then
                    Return ""
                End If
                ' N, P and Y map to No, Prefer not to say and Yes. Any other code, including an
                ' empty string, falls to Case Else and returns an empty string, so unknown codes
                ' display as blank.
                Select Case PupilID_BeenInCare
                    Case ("N")
                        Return "No"
                    Case ("P")
                        Return "Prefer not to say"
                    Case ("Y")
                        Return "Yes"
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the user override succeeded; the mapped texts above return
            ' directly and never get here.
            Return sRet
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In VB, comparing a string with an empty literal using = also matches
                        ' Nothing, so in ViewMode both a missing code and an empty code hide the
                        ' field.
                        If PupilID_BeenInCare = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the No option, keyed PupilID_BeenInCare_No. Unlike the field itself, Determine
    ''' returns True with no data check, so the option shows in every view mode unless user code
    ''' answers Hidden or an unhandled value.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Works the same as the No option. The key string is spelled exactly as the property is named,
    ''' so renaming one without the other changes which key user code receives.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Yes option. With the two flags above, none of these three depends on the
    ''' stored code, so all three show at once under Determine.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text time in care. The attribute gives maxlength 50, and design mode returns a fixed
    ''' descriptive string.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "TimeInCare", maxlength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(TimeInCare Value)"
            End If
            ' Gives Nothing when no lookup is loaded; the _Visible check below treats that like an
            ' empty string.
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.TimeInCare)
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_TimeInCare", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' As with BeenInCare, this = test against an empty literal catches both
                        ' Nothing and an empty string, so in ViewMode the field stays visible only
                        ' when it holds non-empty text.
                        If PupilID_TimeInCare = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Young carer flag. A missing lookup gives False instead of Nothing, because the property is a
    ''' plain Boolean with no empty state.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(PupilID_PupilLK Is Nothing, False, PupilID_PupilLK.YoungCarer)
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_YoungCarer", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Both branches of the Determine case return True, so the flag is visible unless user code
    ''' answers Hidden or an unhandled value; in ViewMode a False flag is shown, not hidden.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        Return True
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier of the first contact as a nullable GUID from the pupil lookup; only the
    ''' identifier is exposed here, with no other contact details.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact1ID)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1ID", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode a pupil with no first contact hides this field; in other modes the field shows
    ''' with an empty value.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Contact1ID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second contact identifier, handled like the first; it is Nothing when there is no lookup or
    ''' no second contact is stored.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact2ID)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2ID", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Contact2ID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for the first contact, a nullable GUID read from the same lookup. It is
    ''' read separately from PupilID_Contact1ID, so either can be set while the other is Nothing.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact1RelationshipType)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Contact1RelationshipType", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility here depends only on the relationship type value, not on whether
    ''' PupilID_Contact1ID is set.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Contact1RelationshipType Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for the second contact, read the same way as the first.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact2RelationshipType)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_Contact2RelationshipType", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Example: in ViewMode with a Contact2ID present but no relationship type, this returns False
    ''' while PupilID_Contact2ID_Visible returns True.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Determine
                    If ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If PupilID_Contact2RelationshipType Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Name of the education establishment. The attribute gives maxlength 250, and design mode
    ''' returns a fixed descriptive string.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblPupil", "EducationEstablishment", maxlength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(EducationEstablishment Value)"
            End If
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.EducationEstablishment)
        End Get
    End Property

    ''' <summary>
    ''' Label for the education establishment, found through the same user-override-then-language
    ''' path as every other label here.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim sRet As String = ""
            If Not UserGetLabelDsc("PupilID_EducationEstablishment", sRet) Then
                sRet = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return sRet
        End Get
    End Property

#End Region

End Class
