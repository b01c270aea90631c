' Exposes an audition applicant's related audition and pupil data as read-only properties that a
' view can bind to. Most fields come as a set: a value getter that reads through
' Audition_AuditionLK or PupilID_PupilLK with null-conditional access, a _Label getter, and a
' _Visible getter. The _Label getter tries a per-field user override and otherwise falls back to
' EnsembleViewModel.GetTextString. The _Visible getter combines a per-field visibility hook with
' the current ViewMode and, for some types, with whether the value is present. In design mode the
' value getters return fixed values before touching any lookup. Every getter recomputes on each
' read, so results follow the current state of the lookups.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Holds an LKPupilViewModel for the pupil side of the record. The PupilID_ getters below read
    ''' through PupilID_PupilLK, not through this field directly.
    ''' </summary>
    Private m_PupilID_PupilLK As LKPupilViewModel

#Region " Properties "

#Region " ForeignKey ViewModel Classes "

    ''' <summary>
    ''' VSEditor links the property to the AuditionResultForm column of tblAudition. The _Label and
    ''' _Visible getters that follow use the same "Audition_AuditionResultForm" key, so a renamed
    ''' key must change in all three places at once.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionResultForm")>
    Public ReadOnly Property Audition_AuditionResultForm As Guid?
        Get
            ' Design mode returns before Audition_AuditionLK is read. Guid.Parse yields a non-null
            ' Guid?, so HasValue checks on this property pass at design time.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' If no audition lookup is present, the null-conditional gives Nothing.
            ' Audition_AuditionResultForm_Visible then treats the field as empty.
            Return Audition_AuditionLK?.AuditionResultForm
        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills labelText ByRef and returns True when a user-defined caption exists.
    ''' The initial "" only matters if that call returns False without writing.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionResultForm_Label As String
        Get
            Dim labelText As String = ""
            ' The fallback passes the bare column name, not the prefixed key, together with a
            ' default caption. Two properties that share a column name therefore share the same
            ' fallback text.
            If Not UserGetLabelDsc("Audition_AuditionResultForm", labelText) Then labelText = EnsembleViewModel.GetTextString("AuditionResultForm", "Audition Result Form")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The visibility hook is consulted first. Only its Auto result lets the data or the view mode
    ''' decide.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionResultForm_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is called on every read of this property. Bindings that
            ' re-query visibility call it again each time.
            Select Case UserCodeCheckVisibility("Audition_AuditionResultForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' With Auto, visibility depends on the value only in View mode. In any other
                    ' ViewMode the field is shown even when it is empty, so it can still be filled
                    ' in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, in View mode with no audition lookup, or with a null result
                        ' form, this returns False. A Guid present makes it True.
                        If Not Audition_AuditionResultForm.HasValue Then Return False
                        Return True
                    End If
                    Return True
                ' Any hook result other than Hidden, Visible or Auto, including values not listed
                ' here, hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the ImageExists column of tblAudition. As a Boolean it has no empty state, which is
    ''' why its visibility does not test the value.
    ''' </summary>
    <VSEditor("tblAudition", "ImageExists")>
    Public ReadOnly Property Audition_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' The ?. gives a nullable Boolean, and If(..., False) collapses Nothing to False. An
            ' absent audition lookup and a stored False therefore read the same.
            Return If(Audition_AuditionLK?.ImageExists, False)
        End Get
    End Property

    Public ReadOnly Property Audition_ImageExists_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("Audition_ImageExists", labelText) Then labelText = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The Boolean fields use a simpler visibility rule than the Guid, string and Integer fields.
    ''' </summary>
    Public ReadOnly Property Audition_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Under Auto, both branches return True, so a Boolean field is shown in every
                    ' view mode whatever its value. Only Hidden or an unlisted hook result hides
                    ' it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the Archive column of tblAudition. It follows the same false-when-absent reading as
    ''' Audition_ImageExists.
    ''' </summary>
    <VSEditor("tblAudition", "Archive")>
    Public ReadOnly Property Audition_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Without an audition lookup this reports False. A caller cannot tell that case apart
            ' from a record that is not archived.
            Return If(Audition_AuditionLK?.Archive, False)
        End Get
    End Property

    Public ReadOnly Property Audition_Archive_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("Audition_Archive", labelText) Then labelText = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The same rule as Audition_ImageExists_Visible applies: Auto shows the field in both View and
    ''' other modes.
    ''' </summary>
    Public ReadOnly Property Audition_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only a value getter exists for the display name, and it carries no VSEditor attribute. In
    ''' design mode it returns a fixed text.
    ''' </summary>
    Public ReadOnly Property PupilID_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisplayName)"
            ' With no pupil lookup this returns Nothing rather than an empty string.
            Return PupilID_PupilLK?.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' Maps to the PupilNo column of tblPupil. Being an Integer, the field uses 0 as its empty
    ''' marker for visibility.
    ''' </summary>
    <VSEditor("tblPupil", "PupilNo")>
    Public ReadOnly Property PupilID_PupilNo As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' If(..., 0) turns an absent pupil lookup into 0. For example, an unloaded pupil reads
            ' as PupilNo 0, and PupilID_PupilNo_Visible then hides it in View mode.
            Return If(PupilID_PupilLK?.PupilNo, 0)
        End Get
    End Property

    Public ReadOnly Property PupilID_PupilNo_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_PupilNo", labelText) Then labelText = EnsembleViewModel.GetTextString("PupilNo", "Pupil No")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Visibility here depends on the numeric value, because the getter never returns Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A pupil number of 0 hides the field in View mode, whether 0 was stored
                        ' or came from a missing lookup. A value such as 17 shows it.
                        If PupilID_PupilNo = 0 Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other PupilID_ fields, the attribute names tblContact, not tblPupil, with a
    ''' MaxLength of 30, although the value is still read through the pupil lookup.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            ' Returns Nothing when there is no pupil lookup. The visibility check below treats
            ' that the same as an empty name.
            Return PupilID_PupilLK?.LastName
        End Get
    End Property

    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_LastName", labelText) Then labelText = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The string fields all share this shape: Auto in View mode hides empty text and shows
    ''' anything else.
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = operator treats Nothing as equal to "". So an absent lookup and a
                        ' blank last name both hide the field in View mode. A value made only of
                        ' spaces is not equal to "" and stays visible.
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
    ''' DietaryNeeds, MedicalNotes, MedicalInformationXML and DisabilityNote all declare MaxLength
    ''' 10000 on their tblPupil columns.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DietaryNeeds Value)"
            ' Yields Nothing if the pupil lookup is absent. The value is passed through without
            ' trimming or other change.
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property

    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", labelText) Then labelText = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Follows the string rule: visible outside View mode even when empty, and hidden in View mode
    ''' when the text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The comparison uses the raw getter. In design mode, therefore, the fixed
                        ' design text counts as non-empty.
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
    ''' Maps to the MedicalNotes column of tblPupil. It reads like the other nullable-string pupil
    ''' fields.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MedicalNotes Value)"
            ' With no pupil lookup the result is Nothing, which the visibility getter treats as
            ' empty.
            Return PupilID_PupilLK?.MedicalNotes
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", labelText) Then labelText = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Same string visibility rule. Only the key "PupilID_MedicalNotes" distinguishes it, both for
    ''' the hook and for the label override.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Maps to the MedicalInformationXML column of tblPupil. This is the only field here that also
    ''' has a _Formatted companion.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Bootstrapper.isDesignMode Then Return "(MedicalInformationXML Value)"
            ' This raw value is what both the _Formatted and _Visible getters start from.
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' Gives a display form of the XML. A user-supplied formatted value takes precedence over the
    ''' built-in formatter.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim formattedText As String = ""
            ' UserGetFormattedValue is asked first with the field key. Only when it returns False
            ' is CoreFunctions.FormatXMLContent applied to the raw value, which may be Nothing if
            ' no pupil lookup is present.
            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", formattedText) Then formattedText = CoreFunctions.FormatXMLContent(PupilID_MedicalInformationXML)
            Return formattedText
        End Get
    End Property

    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", labelText) Then labelText = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Visibility is judged on the raw XML, not on the formatted text. Formatting output therefore
    ''' never affects whether the field shows.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An absent lookup or empty XML hides the field in View mode. Any
                        ' non-empty text, even if the formatter returns nothing for it, keeps the
                        ' field visible.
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
    ''' Maps to the UPID column of tblPupil with MaxLength 50. The label default repeats the column
    ''' name unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Bootstrapper.isDesignMode Then Return "(UPID Value)"
            ' Returns Nothing when there is no pupil lookup. It is treated as empty by the
            ' visibility check.
            Return PupilID_PupilLK?.UPID
        End Get
    End Property

    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_UPID", labelText) Then labelText = EnsembleViewModel.GetTextString("UPID", "UPID")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The same string visibility rule applies, keyed by "PupilID_UPID".
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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
    ''' Maps to the FreeSchoolMeals column of tblPupil. Like the other Booleans, it reads False when
    ''' the pupil lookup is absent.
    ''' </summary>
    <VSEditor("tblPupil", "FreeSchoolMeals")>
    Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' The nullable result from ?. is coalesced to False. A missing pupil and a stored
            ' False are therefore indistinguishable here.
            Return If(PupilID_PupilLK?.FreeSchoolMeals, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_FreeSchoolMeals", labelText) Then labelText = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' A Boolean field, so Auto shows it in every view mode. Only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the SEN column of tblPupil with MaxLength 4, the shortest limit among these fields.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            If Bootstrapper.isDesignMode Then Return "(SEN Value)"
            ' Yields Nothing when there is no pupil lookup.
            Return PupilID_PupilLK?.SEN
        End Get
    End Property

    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_SEN", labelText) Then labelText = EnsembleViewModel.GetTextString("SEN", "SEN")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The string rule applies: in View mode under Auto, an empty or Nothing SEN value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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
    ''' Maps to the LookedAfterChild column of tblPupil. It reads False without a pupil lookup.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(PupilID_PupilLK?.LookedAfterChild, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", labelText) Then labelText = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Always shown under Auto, as with the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the Adult column of tblPupil. The null-to-False coalescing matches FreeSchoolMeals.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(PupilID_PupilLK?.Adult, False)
        End Get
    End Property

    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", labelText) Then labelText = EnsembleViewModel.GetTextString("Adult", "Adult")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Auto shows the field in both View and other modes. Hidden, or any unlisted hook result,
    ''' suppresses it.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the DisabilityNote column of tblPupil with MaxLength 10000. It pairs with the
    ''' Disability1 to Disability7 Guid fields that follow.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DisabilityNote Value)"
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property

    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_DisabilityNote", labelText) Then labelText = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The string rule applies: in View mode an empty note hides the field, independent of whether
    ''' any DisabilityN value is set.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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
    ''' The Disability1 to Disability7 getters read nullable Guids from matching tblPupil columns.
    ''' Each Guid field is checked for visibility on its own.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' In design mode a parsed Guid is returned, so HasValue is True and the Auto rule
            ' shows the field.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no pupil lookup, or with the column unset, this is Nothing.
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_Disability1", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Guid visibility uses HasValue rather than a string test.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For example, in View mode with Disability1 unset this returns False. If
                        ' Disability1 holds a Guid it returns True, while Disability2 may
                        ' independently stay hidden.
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
    ''' Same mapping pattern as Disability1, on the Disability2 column.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' The HasValue test applies in View mode only. In other modes the field shows whenever the
    ''' hook answers Auto.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not PupilID_Disability2.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps to the Disability3 column of tblPupil. It reads Nothing when no pupil lookup is
    ''' present.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Same nullable-Guid visibility rule, keyed by "PupilID_Disability3".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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

    ''' <summary>
    ''' Maps to the Disability4 column of tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode under Auto only when Disability4 has no value.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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

    ''' <summary>
    ''' Maps to the Disability5 column of tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Follows the Guid rule: an unset value in View mode hides the field, and otherwise Auto shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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

    ''' <summary>
    ''' Maps to the Disability6 column of tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", labelText) Then labelText = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' In View mode, an absent pupil lookup and an unset Disability6 both make HasValue False and
    ''' hide the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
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

    ''' <summary>
    ''' Maps to the Disability7 column of tblPupil. Only a value getter is defined for it in this
    ''' part of the class.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when the pupil lookup is absent or the column is unset. In design
            ' mode the parsed Guid from the line above is returned instead.
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property

#End Region

#End Region 'Properties

End Class
