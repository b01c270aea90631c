Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' View model for an audition applicant's pupil details, read through PupilID_PupilLK and exposed
''' as read-only values. Most fields come as a trio of value, _Label and _Visible. The string keys
''' passed to UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue match the property
''' names, and that is how user settings are looked up, so renaming a property means changing its
''' key too.
''' </summary>
Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " LK - Pupil - Core "
    ''' <summary>Due to the nature of XML data it can't be indexed, have easy visibility. 
    ''' This hides those XML data viewing if empty when in view mode (Looked up from "PupilID_PupilLK")</summary>
    ''' <remarks>SEE: Tortenix.Core.ViewModels.PupilActivityViewModel</remarks> 
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            ' A user Hide or Show setting is final and overrides ViewMode. Use_System_Default
            ' falls through to the view-mode rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    ' In read mode the field is hidden when it is empty. In every other mode it is
                    ' shown so a value can be entered.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_MedicalInformationXML <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the value to tblPupil.UPID with a 50-character limit.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)> Public ReadOnly Property PupilID_UPID As String
        Get
            ' Design mode returns placeholder text, so the field is non-empty and shows in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            ' Returns Nothing when the pupil lookup is not loaded.
            Return PupilID_PupilLK?.UPID
        End Get
    End Property
    ReadOnly Property PupilID_UPID_Label As String
        Get
            ' UserGetLabelDsc fills Result and returns True when a user caption exists. Otherwise
            ' the caption comes from XperiosLanguage under the key "UPID".
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_UPID", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("UPID", "UPID")
        End Get
    End Property
    ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' In VB a Nothing string compares equal to "", so a missing pupil lookup
                        ' hides the UPID in read mode just as an empty UPID does.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_UPID <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The SEN code is limited to 4 characters.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)> Public ReadOnly Property PupilID_SEN As String
        Get
            ' A non-empty placeholder keeps SEN visible in the designer under the read-mode rule.
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            Return PupilID_PupilLK?.SEN
        End Get
    End Property
    ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_SEN", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("SEN", "SEN")
        End Get
    End Property
    ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' A missing lookup or empty SEN hides the field in read mode, because
                        ' Nothing equals "" in VB string comparison.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_SEN <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "LookedAfterChild")> Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.LookedAfterChild
        End Get
    End Property
    ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
        End Get
    End Property
    ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Both view modes return True. A Boolean has no empty state, so the flag
                        ' is shown even when False, unlike the text fields that hide when empty.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Adult")> Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.Adult
        End Get
    End Property
    ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Adult", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Adult", "Adult")
        End Get
    End Property
    ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Both view modes return True, so a False Adult flag is shown rather than
                        ' hidden as empty.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The note allows up to 10000 characters.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)> Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property
    ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
        End Get
    End Property
    ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' An empty note, or a missing pupil lookup, hides the field in read mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_DisabilityNote <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability1")> Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' Design mode returns a non-null value so the field stays visible in the designer
            ' under the read-mode rule.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property
    ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability1", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
        End Get
    End Property
    ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' For Guid? this is a HasValue test, so only an unset code hides the field
                        ' in read mode. A code that is set always shows.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability1 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability2")> Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property
    ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability2", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
        End Get
    End Property
    ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Same rule as Disability1: only an unset code hides the field in read
                        ' mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability2 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability3")> Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property
    ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability3", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
        End Get
    End Property
    ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Same rule as Disability1: only an unset code hides the field in read
                        ' mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability3 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability4")> Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property
    ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability4", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
        End Get
    End Property
    ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Same rule as Disability1: only an unset code hides the field in read
                        ' mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability4 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability5")> Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property
    ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability5", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
        End Get
    End Property
    ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Same rule as Disability1: only an unset code hides the field in read
                        ' mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability5 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability6")> Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property
    ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability6", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
        End Get
    End Property
    ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Same rule as Disability1: only an unset code hides the field in read
                        ' mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability6 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability7")> Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property
    ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability7", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
        End Get
    End Property
    ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Same rule as Disability1: only an unset code hides the field in read
                        ' mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability7 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "Disability8")> Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property
    ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_Disability8", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
        End Get
    End Property
    ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Same rule as Disability1: only an unset code hides the field in read
                        ' mode.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_Disability8 IsNot Nothing)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblPupil", "SchoolYearOffset")> Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return PupilID_PupilLK?.SchoolYearOffset
        End Get
    End Property
    ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_SchoolYearOffset", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
        End Get
    End Property
    ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' In read mode an offset of 0 hides the field. The design-mode value of 1
                        ' keeps it visible in the designer.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_SchoolYearOffset <> 0)
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One character holds the single-letter code that _Formatted maps: N, P or Y.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)> Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' Design mode returns "N", so the designer shows the field with the caption "No".
            If Bootstrapper.IsDesignMode Then Return "N"
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property
    ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim Result As String = ""
            ' A user-supplied formatted value takes precedence over the built-in code mapping
            ' below.
            If UserGetFormattedValue("PupilID_BeenInCare", Result) Then Return Result

            ' A missing code gives an empty caption, the same as any code other than N, P or Y.
            If PupilID_BeenInCare Is Nothing Then Return ""
            ' Matching is exact, so a lower-case code falls to Case Else and shows nothing.
            Select Case PupilID_BeenInCare
                Case "N" : Return "No"
                Case "P" : Return "Prefer not to say"
                Case "Y" : Return "Yes"
                Case Else : Return ""
            End Select
        End Get
    End Property
    ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_BeenInCare", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
        End Get
    End Property
    ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' Only an empty or missing code hides the field. A non-empty code other
                        ' than N, P or Y still shows it, even though _Formatted returns "" for
                        ' that code.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_BeenInCare <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            ' Each BeenInCare choice has its own visibility key, so a user setting can hide one
            ' option without hiding the field.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Option-level visibility has no ViewMode rule. By default the No choice shows in
                ' every mode, and only a user setting hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            ' The key is spelled PerferNotToSay, and user settings only match it written exactly
            ' that way.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            ' Same as the other choices: shown by default in all modes unless a user setting hides
            ' it.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Time in care is free text limited to 50 characters.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)> Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            Return PupilID_PupilLK?.TimeInCare
        End Get
    End Property
    ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            ' A user caption overrides the language string, following the same pattern as the
            ' other labels.
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_TimeInCare", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
        End Get
    End Property

#End Region

End Class
