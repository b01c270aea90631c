Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Shows the welfare details of the pupil attending an event, read through PupilID_PupilLK.
''' Every field has a value property, a _Label property and usually a _Visible property. The
''' visibility rules are: Invisible hides the field and Visible shows it. BlankIfEmpty hides it
''' only in View mode when the value counts as empty, and shows it in every other mode.
''' </summary>
Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Visibility of the pupil's last name follows the same per-field rule as the welfare
    ''' fields below.
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' Visual Basic string equality treats Nothing as equal to "". A last
                        ' name that is missing, and not just blank, is therefore hidden here
                        ' as well.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_LastName = "" Then Return False Else Return True
                        ' Outside View mode the field is always shown, even when empty, so a
                        ' blank value can still be seen and filled in.
                        Case Else : Return True
                    End Select
                ' Any result other than the three handled values hides the field. A new
                ' visibility member stays hidden everywhere until it gets its own case here.
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds() As String
        Get
            ' Design mode returns fixed text so the designer has something to lay out without
            ' a loaded pupil. The text is non-empty, so it also passes the View-mode empty
            ' test.
            If Bootstrapper.IsDesignMode Then Return "(DietaryNeeds Value)"
            ' The null-conditional gives Nothing while PupilID_PupilLK is not set. The
            ' visibility rule counts that the same as an empty string.
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label() As String
        Get
            Dim s As String = ""
            ' A user-defined label takes precedence. When UserGetLabelDsc reports True, s is
            ' returned as the call leaves it. Otherwise the translation keyed "DietaryNeeds"
            ' is used, with the English text as its default.
            If UserGetLabelDsc("PupilID_DietaryNeeds", s) = False Then
                s = XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' Same rule as the last name: Nothing and "" both count as empty.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_DietaryNeeds = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalNotes Value)"
            Return PupilID_PupilLK?.MedicalNotes
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label() As String
        Get
            Dim s As String = ""
            ' Same lookup order as the other labels: a user label first, then the translation
            ' keyed "MedicalNotes".
            If UserGetLabelDsc("PupilID_MedicalNotes", s) = False Then
                s = XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_MedicalNotes = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MedicalInformationXML Value)"
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Display form of the medical information XML. The raw value stays on
    ''' PupilID_MedicalInformationXML for the empty test and the editor attribute.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim s As String = ""
            ' A user-supplied formatted value takes precedence. s is returned as the call
            ' leaves it when UserGetFormattedValue reports True. Otherwise the raw XML goes
            ' through FormatXMLContent.
            If UserGetFormattedValue("PupilID_MedicalInformationXML", s) = False Then
                s = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label() As String
        Get
            Dim s As String = ""
            ' The translation key drops the PupilID_ prefix, while the user label key keeps
            ' it. The two keys must stay in step with their own stores.
            If UserGetLabelDsc("PupilID_MedicalInformationXML", s) = False Then
                s = XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' The empty test looks at the raw XML, not the formatted text. Raw XML
                        ' that formats to blank still leaves the field visible.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_MedicalInformationXML = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute allows 50 characters here, far fewer than the 10000 on the note
    ''' fields.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID() As String
        Get
            ' The placeholder is non-empty, so the field passes the View-mode empty test in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "(UPID Value)"
            Return PupilID_PupilLK?.UPID
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_UPID", s) = False Then
                s = XperiosLanguage.GetLanguageString("UPID", "UPID")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_UPID = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute allows 4 characters for SEN, so any placeholder or value longer
    ''' than that exceeds its declared limit.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN() As String
        Get
            ' The placeholder is non-empty, so the field passes the View-mode empty test in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            Return PupilID_PupilLK?.SEN
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_SEN", s) = False Then
                s = XperiosLanguage.GetLanguageString("SEN", "SEN")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_SEN = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild() As Boolean
        Get
            ' Design mode shows the unchecked state, which needs no pupil.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.LookedAfterChild
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_LookedAfterChild", s) = False Then
                s = XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' A Boolean has no empty state, and False is a real answer.
                        ' BlankIfEmpty therefore shows this field in every mode, View
                        ' included.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult() As Boolean
        Get
            ' Design mode shows the unchecked state, which needs no pupil.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilID_PupilLK?.Adult
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Adult", s) = False Then
                s = XperiosLanguage.GetLanguageString("Adult", "Adult")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' As with LookedAfterChild, False is a real answer and not an empty
                        ' value, so BlankIfEmpty never hides Adult.
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisabilityNote Value)"
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_DisabilityNote", s) = False Then
                s = XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' A missing note and a blank note are both hidden in View mode,
                        ' because the comparison treats Nothing as "".
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_DisabilityNote = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each Disability slot holds an optional Guid and is read, labelled and shown separately.
    ''' A pupil can fill any subset of the eight, and empty slots hide on their own in View
    ''' mode.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1() As Guid?
        Get
            ' Guid.Empty rather than Nothing, so HasValue is True and the field is laid out in
            ' the designer under BlankIfEmpty.
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            ' The null-conditional gives Nothing while PupilID_PupilLK is not set, which the
            ' HasValue test treats as empty.
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability1", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' Only a missing Guid counts as empty. Guid.Empty is still a value, so
                        ' the design-mode placeholder passes this test and the field stays
                        ' visible.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability1.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability2", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability2.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability3", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability3.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability4", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability4.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability5", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability5.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability6", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability6.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability7", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability7.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Empty
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_Disability8", s) = False Then
                s = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_Disability8.HasValue = False Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset() As Integer
        Get
            ' Design mode returns 1, not 0, so the value is nonzero and the field counts as
            ' filled in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup value is converted to Integer on return, so the empty test below
            ' compares against 0 and not against Nothing.
            Return PupilID_PupilLK?.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
        Get
            Dim s As String = ""
            If UserGetLabelDsc("PupilID_SchoolYearOffset", s) = False Then
                s = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return s
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.BlankIfEmpty
                    Select Case ViewMode
                        ' Zero counts as empty here, so an offset of exactly 0 is hidden in
                        ' View mode. It cannot be told apart from an unset offset. A negative
                        ' offset is nonzero and stays visible.
                        Case TortenixCoreEnums.ViewModeEnum.View : If PupilID_SchoolYearOffset = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare() As String
        Get
            ' The design-mode placeholder is a single character, within the MaxLength of 1 on
            ' the editor attribute.
            If (Bootstrapper.IsDesignMode) Then Return "N"

            ' The null-conditional gives Nothing while PupilID_PupilLK is not set.
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property

End Class
