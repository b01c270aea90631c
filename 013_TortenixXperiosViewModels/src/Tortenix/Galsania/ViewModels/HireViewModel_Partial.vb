Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Namespace Global.Tortenix.Galsania.ViewModels
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Each pupil field below follows the same pattern. The value getter reads from
    ''' PupilID_PupilLK, with a fixed placeholder in design mode. The _Label getter returns the
    ''' user's caption override, or the language string. The _Visible getter applies the user's
    ''' visibility setting. DisplayName has only a value getter, with no label or visibility rule.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName() As String
        Get
            ' In design mode a fixed placeholder is returned, so the designer never touches
            ' PupilID_PupilLK. At run time the ?. guard returns Nothing when no pupil lookup is
            ' loaded.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' This returns Nothing when no pupil lookup is loaded. DisplayName is not checked
            ' against an empty value anywhere in this file.
            Return PupilID_PupilLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the table and column the value comes from. The fields below that carry
    ''' MaxLength give the editor its length limit for that column.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")> _
      Public ReadOnly Property PupilID_PupilNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' PupilID_PupilLK?.PupilNo is an Integer? that becomes Nothing when no pupil lookup is
            ' loaded, and returning it as Integer turns that Nothing into 0. A hire with no pupil
            ' therefore reports pupil number 0, not an error.
            Return PupilID_PupilLK?.PupilNo
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label() As String
        Get
            ' [String] in brackets is the same type as String. The brackets only escape the
            ' keyword.
            Dim mystr As [String] = ""
            ' The caption in mystr is used only when the lookup returns True. mystr starts empty,
            ' so a True result that leaves it unchanged gives an empty caption, not the default.
            If UserGetLabelDsc("PupilID_PupilNo", mystr) = False Then
                ' The fallback key drops the PupilID_ prefix used for the user override, so the
                ' two lookups use different keys for the same field.
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("PupilNo", "Pupil No")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Visible() As Boolean
        Get
            ' The key passed here is the property name as a string. Renaming the property without
            ' changing this literal leaves the stored visibility settings pointing at the old
            ' name.
            Dim perm = UserCodeCheckVisibility("PupilID_PupilNo")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    ' Outside Find mode, Auto always shows the field. Only Find mode hides an
                    ' empty value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' This check relies on 0 meaning "no pupil" (see the getter above). With
                        ' no lookup loaded, the number reads 0 and the field is hidden in Find
                        ' mode. With pupil 1234 it is shown. A real pupil number of 0 would also
                        ' be hidden here.
                        If PupilID_PupilNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select

            ' This line is reached only when the setting matches none of the three cases above.
            ' Any other value hides the field, so hidden is the default.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Last name is limited to 30 characters here, unlike the 10000 allowed for the free-text notes
    ''' below.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return PupilID_PupilLK?.LastName
        End Get
    End Property
    Public ReadOnly Property PupilID_LastName_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_LastName", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_LastName")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' VB's = operator treats a Nothing string as equal to "". So a missing
                        ' pupil lookup and a blank last name both hide the field in Find mode.
                        If PupilID_LastName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The notes fields share a 10000 character limit.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property
    Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_DietaryNeeds", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_DietaryNeeds")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' Dietary needs follow the same rule as last name. Nothing or "" hides the
                        ' field in Find mode, and any text shows it.
                        If PupilID_DietaryNeeds = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            Return PupilID_PupilLK?.MedicalNotes
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_MedicalNotes", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_MedicalNotes")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' Medical notes hide in Find mode when empty or when no pupil lookup is
                        ' loaded.
                        If PupilID_MedicalNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property
    ''' <summary>
    ''' This is a read-only display form of the medical XML and has no visibility rule of its own.
    ''' Its label and visibility come from the PupilID_MedicalInformationXML members.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted() As String
        Get
            Dim outStr As String = ""
            ' The user's formatted text in outStr is used only when this call returns True.
            ' Otherwise the raw value is passed through FormatXMLContent. A missing pupil lookup
            ' makes that raw value Nothing.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", outStr) = False Then
                ' Only the display copy is formatted. PupilID_MedicalInformationXML itself still
                ' returns the stored text unchanged.
                Return Core.CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return outStr
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label() As String
        Get

            Dim mystr As String = ""
            ' The override key is the raw property name, not the _Formatted one. So one caption
            ' setting covers both the raw and the formatted value.
            If UserGetLabelDsc("PupilID_MedicalInformationXML", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_MedicalInformationXML")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' The XML is tested raw, not formatted. A stored value that is only
                        ' whitespace still counts as present and shows the field.
                        If PupilID_MedicalInformationXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' UPID is limited to 50 characters.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            Return PupilID_PupilLK?.UPID
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_UPID", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_UPID")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' UPID hides in Find mode when empty or when no pupil lookup is loaded.
                        If PupilID_UPID = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SEN is limited to 4 characters, so it holds a short code rather than free text.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            Return PupilID_PupilLK?.SEN
        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_SEN", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_SEN")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' SEN hides in Find mode when empty or when no pupil lookup is loaded.
                        If PupilID_SEN = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild() As [Boolean]
        Get
            ' Nothing returned from a Boolean property is False, so the designer shows the flag
            ' unticked.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The null-conditional gives a Boolean? that is Nothing when no pupil lookup is
            ' loaded. Returning it as Boolean turns that into False, so "no pupil" and "not a
            ' looked after child" read the same.
            Return PupilID_PupilLK?.LookedAfterChild
        End Get
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_LookedAfterChild")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    ' Under Auto both paths return True, so this flag is shown in every view mode,
                    ' Find included. It never hides on an empty value the way the text fields do.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Find Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult() As [Boolean]
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Return PupilID_PupilLK?.Adult
        End Get
    End Property
    Public ReadOnly Property PupilID_Adult_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_Adult", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_Adult")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    ' As with LookedAfterChild, Auto shows the Adult flag in every view mode. The
                    ' getter turns a missing lookup into False, so there is no empty value to
                    ' test.
                    If ViewMode <> TortenixCoreEnums.ViewModeEnum.Find Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote() As [String]
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_DisabilityNote")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' The disability note hides in Find mode when empty or when no pupil
                        ' lookup is loaded.
                        If PupilID_DisabilityNote = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1() As System.Guid?
        Get
            ' Design mode returns a non-null Guid, so the Is Nothing test in the _Visible getter
            ' sees a value in the designer.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability1_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_Disability1", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_Disability1")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' The value is Nothing when no pupil lookup is loaded or the pupil has no
                        ' Disability1 set. Either case hides the field in Find mode under Auto.
                        If PupilID_Disability1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability2_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_Disability2", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_Disability2")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' This is the same rule as Disability1. A missing lookup or an unset value
                        ' hides the field in Find mode.
                        If PupilID_Disability2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_Disability3", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_Disability3")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' This is the same rule as Disability1. A missing lookup or an unset value
                        ' hides the field in Find mode.
                        If PupilID_Disability3 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_Disability4", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_Disability4")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' This is the same rule as Disability1. A missing lookup or an unset value
                        ' hides the field in Find mode.
                        If PupilID_Disability4 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_Disability5", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_Disability5")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' This is the same rule as Disability1. A missing lookup or an unset value
                        ' hides the field in Find mode.
                        If PupilID_Disability5 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Label() As String
        Get

            Dim mystr As String = ""
            If UserGetLabelDsc("PupilID_Disability6", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return mystr
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
        Get
            Dim perm = UserCodeCheckVisibility("PupilID_Disability6")
            Select Case perm
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_False
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_True
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible_Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Find Then
                        ' This is the same rule as Disability1. A missing lookup or an unset value
                        ' hides the field in Find mode.
                        If PupilID_Disability6 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7() As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Label() As String
        Get

            Dim mystr As String = ""
            ' The override key must match the property name exactly, as with the other fields.
            If UserGetLabelDsc("PupilID_Disability7", mystr) = False Then
                Return [Shared].ViewModels.GalsaniaLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return mystr
        End Get
    End Property

End Class
End Namespace
