' Exposes the linked pupil's details to the study member view as read-only, bindable properties,
' and adds a visibility flag for the study archive. Most pupil fields have three parts: a value
' getter that reads through PupilID_PupilLK, a _Label caption and a _Visible flag. The medical XML
' also has a _Formatted form. Each _Visible getter reads its own value getter back, so in View
' mode an empty field can be hidden. In design mode each value getter returns a fixed placeholder
' instead of calling the lookup. The hooks UserCodeCheckVisibility, UserGetLabelDsc and
' UserGetFormattedValue are asked first, and the built-in rules apply only when they defer. No
' fields are declared here, so each getter works out its result again on every read from the
' lookup, ViewMode and the hooks.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System.Data.SqlClient
Imports System.ComponentModel
Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

    ''' <summary>
    ''' Archive visibility depends only on the hook and the view mode, never on a stored value. The
    ''' key "Study_Archive" has no PupilID_ prefix, unlike the keys the pupil fields pass, so a user
    ''' rule for it must use this exact string.
    ''' </summary>
    Public ReadOnly Property Study_Archive_Visible As Boolean
        Get
            ' Custom user code decides first. Hidden or Visible wins outright, and only UseDefault
            ' falls through to the built-in rule.
            Select Case UserCodeCheckVisibility("Study_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Under the default rule this field shows in every view mode. Unlike most
                    ' pupil fields, it has no empty check.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                ' Any result other than the three known values hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The pupil's display name comes straight from the lookup. No label or visibility getter is
    ''' declared beside it, so anything bound to it controls its own caption and visibility.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName As String
        Get
            ' Design mode returns a fixed placeholder, so the designer has text to show without a
            ' linked pupil.
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' The ?. operator yields Nothing when there is no pupil lookup, so bindings
                ' receive Nothing instead of raising an error.
                Return PupilID_PupilLK?.DisplayName
            End If
        End Get
    End Property

    ''' <summary>
    ''' VSEditor names the source table and column for the editor; the pupil number comes from
    ''' tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            ' Design mode returns 1 rather than 0. PupilID_PupilNo_Visible hides only the value 0
            ' in View mode, so this placeholder keeps the number visible in the designer.
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                ' An Integer cannot hold Nothing, so If supplies 0 when no pupil is linked.
                Return If(PupilID_PupilLK?.PupilNo, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption for the pupil number. The translation replaces the label only when the hook
    ''' returns False. So if the hook returns True without setting a caption, the label stays as the
    ''' empty string it started with.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            ' Starting at "" means the variable holds a defined string before it is handed to the
            ' hook and before any return path reads it.
            Dim label As String = ""
            ' A caption returned by UserGetLabelDsc through the ByRef label takes precedence.
            ' Otherwise the translated text for "PupilNo" is used, with "Pupil No" as the
            ' fallback. The override key is the full property name, while the translation key is
            ' the bare column name, so a rename must keep both in step.
            If Not UserGetLabelDsc("PupilID_PupilNo", label) Then label = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Worked case with the hook returning UseDefault. In View mode a pupil with number 42 shows,
    ''' and no linked pupil gives 0 and hides. In any other mode both cases show.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            ' The key is the literal property name. A rename of this property must also change the
            ' string, or user rules written for the old name will no longer match it.
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Outside View mode the field always shows under the default rule, even when
                    ' empty, so it can still be seen and edited.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' With no pupil linked, PupilID_PupilNo reads as 0 through its If default,
                        ' so the number is hidden. A pupil whose stored number is 0 would be
                        ' hidden as well.
                        If PupilID_PupilNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                ' As with the archive flag, a hook result outside the three handled values hides
                ' the number.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other pupil fields, the surname maps to tblContact, and MaxLength limits it to 30
    ''' characters.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                ' None of the design-mode string placeholders equals "". The View-mode empty
                ' checks therefore keep every text field visible in the designer.
                Return "(LastName Value)"
            Else
                ' With no linked pupil this gives Nothing rather than raising an error.
                ' PupilID_LastName_Visible then treats that Nothing as empty.
                Return PupilID_PupilLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim label As String = ""
            ' The order is the same as for the pupil number caption: the hook's caption first,
            ' then the translation of "LastName", then the fallback "Last Name".
            If Not UserGetLabelDsc("PupilID_LastName", label) Then label = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Worked case with UseDefault in View mode: "Smith" shows, "" hides, and Nothing from a
    ''' missing pupil also hides. In other modes all three show.
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, comparing a string with "" using = also matches
                        ' Nothing. So this hides the surname when it is empty and also when no
                        ' pupil is linked and the lookup gave Nothing. The other text fields below
                        ' rely on the same rule.
                        If PupilID_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A free-text dietary note. The editor attribute caps it at 10000 characters, the same cap
    ''' used by the medical notes, the medical XML and the disability note.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DietaryNeeds Value)"
            Else
                ' Nothing from a missing pupil is passed on as it is, and the visibility getter
                ' below counts it as empty.
                Return PupilID_PupilLK?.DietaryNeeds
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", label) Then label = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A note made only of spaces does not equal "", so it counts as present
                        ' and stays visible in View mode.
                        If PupilID_DietaryNeeds = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read the same way as the dietary note: a placeholder in design mode, the lookup's value at
    ''' runtime, and Nothing when no pupil is linked.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MedicalNotes Value)"
            Else
                Return PupilID_PupilLK?.MedicalNotes
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", label) Then label = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility reads the property again, not a stored copy, so each check
                        ' calls the lookup a second time.
                        If PupilID_MedicalNotes = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This raw value feeds both PupilID_MedicalInformationXML_Formatted and the View-mode empty
    ''' check. A change to how it is read affects what is shown and whether it is shown.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MedicalInformationXML Value)"
            Else
                Return PupilID_PupilLK?.MedicalInformationXML
            End If
        End Get
    End Property

    ''' <summary>
    ''' The formatting hook is keyed on the raw property's name, the same key the label and
    ''' visibility hooks use. One user rule name therefore covers all three overrides for this
    ''' field.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            ' Starts empty. If the hook returns True without setting a value, the formatted text
            ' stays empty even when XML is present, while the visibility check, which reads the
            ' raw XML, still shows the field.
            Dim formatted As String = ""
            ' The user hook may supply its own formatting. Otherwise the raw XML goes through
            ' CoreFunctions.FormatXMLContent, and that happens even when the value is Nothing
            ' because no pupil is linked.
            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", formatted) Then formatted = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            Return formatted
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", label) Then label = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility follows the raw XML value, not
                        ' PupilID_MedicalInformationXML_Formatted.
                        If PupilID_MedicalInformationXML = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute caps UPID at 50 characters, much shorter than the note fields.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(UPID Value)"
            Else
                Return PupilID_PupilLK?.UPID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim label As String = ""
            ' The translation key and its fallback are the same text, so an untranslated caption
            ' reads exactly as the column name.
            If Not UserGetLabelDsc("PupilID_UPID", label) Then label = EnsembleViewModel.GetTextString("UPID", "UPID")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_UPID = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given because the value is a Boolean and the editor has no text length to
    ''' limit.
    ''' </summary>
    <VSEditor("tblPupil", "FreeSchoolMeals")>
    Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
        Get
            ' Design mode returns False, the same value a missing pupil gives at runtime, so the
            ' designer shows an unchecked flag.
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' With no pupil linked, the flag reads as False.
                Return If(PupilID_PupilLK?.FreeSchoolMeals, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_FreeSchoolMeals", label) Then label = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A Boolean has no empty state, so under the default rule the flag shows in
                    ' every mode. A False that comes from a missing pupil looks the same as a
                    ' stored False. Looked After Child and Adult follow the same rule.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength limits SEN to 4 characters.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(SEN Value)"
            Else
                ' A missing pupil gives Nothing. In View mode that hides SEN in the same way as a
                ' stored empty value.
                Return PupilID_PupilLK?.SEN
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_SEN", label) Then label = EnsembleViewModel.GetTextString("SEN", "SEN")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_SEN = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read and defaulted like free school meals: False in design mode and False when no pupil is
    ''' linked.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.LookedAfterChild, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", label) Then label = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Adult uses the same False default as the other two Boolean flags, so it cannot tell a
    ''' missing pupil from a pupil whose flag is False.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                Return If(PupilID_PupilLK?.Adult, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", label) Then label = EnsembleViewModel.GetTextString("Adult", "Adult")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A free-text disability note, kept apart from the eight Guid slots below. It uses the string
    ''' empty check, not HasValue.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisabilityNote Value)"
            Else
                Return PupilID_PupilLK?.DisabilityNote
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_DisabilityNote", label) Then label = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilID_DisabilityNote = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The first of eight nullable Guid slots read from the pupil lookup. Each slot has its own
    ''' value, label and visibility getters, and each uses the column name Disability1 to
    ''' Disability8 as its key.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' The slots return through a local instead of returning from each branch. Both
            ' branches assign the local, so it always holds a value when it is returned.
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                ' Design mode returns a value rather than Nothing, so the HasValue check in
                ' PupilID_Disability1_Visible passes and the field shows in the designer.
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing pupil gives Nothing here, so in View mode the slot hides, the same as
                ' for any other Nothing value.
                value = PupilID_PupilLK?.Disability1
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' By default the captions number the slots "Disability 1" to "Disability 8". Each slot has its
    ''' own hook key, so the slots can be relabelled one at a time.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability1", label) Then label = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only Nothing hides a disability field; any Guid, whatever its value,
                        ' counts as present. This applies to all eight disability slots.
                        If Not PupilID_Disability1.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Slots 2 to 8 repeat slot 1's pattern, with only the column name and the key strings changed.
    ''' Keeping the slots in step means editing each of the eight.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                value = PupilID_PupilLK?.Disability2
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", label) Then label = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is read on the property, so the check runs the whole getter
                        ' again, design-mode test included, each time visibility is asked for.
                        If Not PupilID_Disability2.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                value = PupilID_PupilLK?.Disability3
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", label) Then label = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability3.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' As with the other slots, the ?. operator turns a missing pupil into Nothing
                ' instead of an error.
                value = PupilID_PupilLK?.Disability4
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", label) Then label = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability4.HasValue Then Return False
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
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                value = PupilID_PupilLK?.Disability5
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", label) Then label = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability5.HasValue Then Return False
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
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                value = PupilID_PupilLK?.Disability6
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", label) Then label = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability6.HasValue Then Return False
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
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                value = PupilID_PupilLK?.Disability7
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", label) Then label = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability7.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            Dim value As Guid?
            If Bootstrapper.isDesignMode Then
                value = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The last slot. The slots stop at Disability8, so a ninth would need its own
                ' value, label and visibility getters written in the same shape.
                value = PupilID_PupilLK?.Disability8
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", label) Then label = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            Return label
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability8.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The offset has only value and label getters. Nothing here hides it when it reads 0, so a
    ''' missing pupil and a real offset of zero look the same wherever it is shown.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-mode placeholder is 1, not the runtime default of 0.
                Return 1
            Else
                ' With no pupil linked the offset reads as 0, the same as a stored offset of zero.
                Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim label As String = ""
            ' The same order as the other captions: the hook first, then the translation of
            ' "SchoolYearOffset", then "School Year Offset" when no translation is found.
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", label) Then label = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            Return label
        End Get
    End Property

End Class
