' Exposes read-only Moderator_ properties on VisionAssignmentViewModel that read fields of the
' record held in Moderator_TeacherLK, and gives each field a caption and a visibility flag, and
' each date a display string. Value getters reach the record through ?. so an absent record yields
' Nothing, or False or 0 for the Boolean and Integer fields. When Bootstrapper.IsDesignMode is set
' they return a fixed value instead. Caption getters try UserGetLabelDsc before
' XperiosLanguage.GetLanguageString. Visibility getters defer to UserCodeCheckVisibility and only
' on Notspecified consult ViewMode and, for most fields, whether the value getter returns
' something. No field is declared here, so every getter recomputes its result on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class VisionAssignmentViewModel
    Inherits ListModifyItemBaseViewModel

    '----------------------------------------------------------------------------------------------------------
    '--- ***** TEACHER FIELDS      
    '----------------------------------------------------------------------------------------------------------

#Region "Moderator FIELDS"
    '------------------------------------------------------------------------------------------------------------------------------------
    'There are hard coded fields from Teacher viewmodel because of the lookup fields
    '------------------------------------------------------------------------------------------------------------------------------------

    Public ReadOnly Property Moderator_QualifiedTeacher_Label As String
        Get
            ' retVal starts empty and is returned as it stands after UserGetLabelDsc whenever that
            ' call reports True, so any caption it supplies takes precedence over the language
            ' lookup.
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_QualifiedTeacher", retVal) Then
                ' The language key is the unprefixed field name, while the lookup above uses the
                ' Moderator_ name; changing one key leaves the other caption source untouched.
                retVal = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' No value getter for QualifiedTeacher appears in this class part, so the Notspecified branch
    ''' below has no emptiness to test and resolves to a fixed answer.
    ''' </summary>
    Public ReadOnly Property Moderator_QualifiedTeacher_Visible As Boolean
        Get
            ' Hide and Show from UserCodeCheckVisibility are final; ViewMode is read only when the
            ' result is Notspecified.
            Select Case UserCodeCheckVisibility("Moderator_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so Notspecified makes this field visible in
                    ' FindMode and in every other mode alike.
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries table tblTeacher, column DfEENo and MaxLength 12; the getter itself
    ''' applies no length limit to what it returns.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property Moderator_DfEENo As String
        Get
            ' In design mode the literal is returned before Moderator_TeacherLK is read, so the
            ' lookup is never dereferenced there.
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            ' The ?. operator yields Nothing when Moderator_TeacherLK is Nothing rather than
            ' raising a NullReferenceException.
            Return Moderator_TeacherLK?.DfEENo
        End Get
    End Property

    Public ReadOnly Property Moderator_DfEENo_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_DfEENo", retVal) Then
                ' When no override caption exists, the language string for key DfEENo is used with
                ' the default text passed alongside it.
                retVal = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' In FindMode an empty value hides the field so search screens show only DfEENo when there is
    ''' something in it; other modes always show it.
    ''' </summary>
    Public ReadOnly Property Moderator_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' VB string = treats Nothing as equal to "", so a missing lookup record
                        ' hides the field too: Moderator_TeacherLK Nothing gives Moderator_DfEENo
                        ' Nothing, Nothing = "" is True, result False.
                        If Moderator_DfEENo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside FindMode the field stays visible even when its value is blank or
                        ' Nothing.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records column TravelBase of tblTeacher with MaxLength 30.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property Moderator_TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
            ' Nothing comes back both when the lookup record is absent and when its TravelBase is
            ' Nothing.
            Return Moderator_TeacherLK?.TravelBase
        End Get
    End Property

    Public ReadOnly Property Moderator_TravelBase_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_TravelBase", retVal) Then
                ' Override caption first, then language key TravelBase with its default text.
                retVal = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same rule as DfEENo: FindMode hides a blank TravelBase, every other mode shows it under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Moderator_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' Nothing and "" both pass this comparison, so an unloaded lookup also
                        ' hides the field in FindMode.
                        If Moderator_TravelBase = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries only table and column; Area is exposed as Guid? so it can be Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property Moderator_Area As Guid?
        Get
            ' Design mode yields a constant Guid parsed from a literal instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. lifts the result to Guid?, giving Nothing whenever Moderator_TeacherLK is
            ' Nothing.
            Return Moderator_TeacherLK?.Area
        End Get
    End Property

    Public ReadOnly Property Moderator_Area_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_Area", retVal) Then
                ' Key and default text coincide here, so the fallback caption reads the same as
                ' the key.
                retVal = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' For Guid? fields the FindMode test is Is Nothing instead of a string comparison; any Guid
    ''' held, whatever its value, shows the field.
    ''' </summary>
    Public ReadOnly Property Moderator_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' Moderator_Area is re-evaluated here, so this check reads the lookup
                        ' record again rather than a cached value.
                        If Moderator_Area Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Faculty follows the same Guid? pattern as Area, with the attribute naming column Faculty of
    ''' tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property Moderator_Faculty As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup record is absent, otherwise whatever Faculty the record
            ' holds.
            Return Moderator_TeacherLK?.Faculty
        End Get
    End Property

    Public ReadOnly Property Moderator_Faculty_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_Faculty", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows Faculty in every mode except FindMode with no value.
    ''' </summary>
    Public ReadOnly Property Moderator_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' Is Nothing is the only emptiness test for a Guid?; an empty string check
                        ' would not compile against this type.
                        If Moderator_Faculty Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LineManager is another Guid? lookup field on tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property Moderator_LineManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.LineManager
        End Get
    End Property

    Public ReadOnly Property Moderator_LineManager_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_LineManager", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the Guid? rule: Hide and Show win, Notspecified hides only an unset value
    ''' in FindMode.
    ''' </summary>
    Public ReadOnly Property Moderator_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' The getter re-reads Moderator_TeacherLK here, so the answer follows the
                        ' record's current state.
                        If Moderator_LineManager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute gives TeacherQualification a MaxLength of 1000.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property Moderator_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherQualification Value)"
            ' Nothing when no lookup record is set.
            Return Moderator_TeacherLK?.TeacherQualification
        End Get
    End Property

    Public ReadOnly Property Moderator_TeacherQualification_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_TeacherQualification", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' String rule: FindMode hides a blank or Nothing value when Notspecified is returned.
    ''' </summary>
    Public ReadOnly Property Moderator_TeacherQualification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_TeacherQualification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' Because VB's = maps Nothing to "", a missing record and an empty
                        ' qualification both hide the field here.
                        If Moderator_TeacherQualification = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BioText carries the largest MaxLength in this class part, 10000.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property Moderator_BioText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(BioText Value)"
            ' Nothing comes back when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.BioText
        End Get
    End Property

    Public ReadOnly Property Moderator_BioText_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_BioText", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Same string visibility rule as TeacherQualification, keyed on Moderator_BioText.
    ''' </summary>
    Public ReadOnly Property Moderator_BioText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_BioText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' In FindMode a blank or missing BioText returns False; any text returns
                        ' True.
                        If Moderator_BioText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VisionModerator is exposed as a plain Boolean, so it can never be Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property Moderator_VisionModerator As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' ?. on a Boolean member produces Boolean?; If(..., False) turns a missing record into
            ' False, so the property cannot tell "no record" from a stored False.
            Return If(Moderator_TeacherLK?.VisionModerator, False)
        End Get
    End Property

    Public ReadOnly Property Moderator_VisionModerator_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_VisionModerator", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state, so Notspecified shows this field in every mode, FindMode
    ''' included, without testing its value.
    ''' </summary>
    Public ReadOnly Property Moderator_VisionModerator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_VisionModerator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True; ViewMode has no effect on this field.
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VisionAdministrator uses the same non-nullable Boolean pattern as VisionModerator.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property Moderator_VisionAdministrator As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup record becomes False through If(..., False).
            Return If(Moderator_TeacherLK?.VisionAdministrator, False)
        End Get
    End Property

    Public ReadOnly Property Moderator_VisionAdministrator_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_VisionAdministrator", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Like VisionModerator, Notspecified always shows this field regardless of ViewMode.
    ''' </summary>
    Public ReadOnly Property Moderator_VisionAdministrator_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_VisionAdministrator")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSCheck is a Date? so an unset date is Nothing rather than a default date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property Moderator_DBSCheck As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.DBSCheck
        End Get
    End Property

    ''' <summary>
    ''' Display string for DBSCheck, built separately from the raw Date? value.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheck_Formatted As String
        Get
            Dim retVal As String = ""
            ' UserGetFormattedValue gets first say; only when it reports False is the built-in
            ' format applied.
            If Not UserGetFormattedValue("Moderator_DBSCheck", retVal) Then
                ' A Nothing date leaves retVal as "", so the view receives an empty string.
                If Moderator_DBSCheck IsNot Nothing Then
                    ' dd-MMM-yy under CurrentUICulture gives a two-digit day, the culture's
                    ' abbreviated month and a two-digit year, e.g. 07-Mar-24 under an English UI
                    ' culture; Moderator_DBSCheck is read a second time here.
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_DBSCheck)
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSCheck_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_DBSCheck", retVal) Then
                ' Key and default are both DBSCheck, so the fallback caption carries no spacing.
                retVal = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Date rule: Hide and Show decide outright; Notspecified hides an unset date only in FindMode.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheck_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheck")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' Is Nothing covers both an absent lookup record and a record with no
                        ' DBSCheck.
                        If Moderator_DBSCheck Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckSubmit mirrors DBSCheck as a Date? field of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property Moderator_DBSCheckSubmit As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when no lookup record is present.
            Return Moderator_TeacherLK?.DBSCheckSubmit
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSCheckSubmit_Formatted As String
        Get
            Dim retVal As String = ""
            ' Override formatting first, then the built-in dd-MMM-yy pattern only for a
            ' non-Nothing date.
            If Not UserGetFormattedValue("Moderator_DBSCheckSubmit", retVal) Then
                If Moderator_DBSCheckSubmit IsNot Nothing Then
                    ' Formatted with the UI culture, not the formatting culture, so month names
                    ' follow the user interface language.
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_DBSCheckSubmit)
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSCheckSubmit_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_DBSCheckSubmit", retVal) Then
                ' Fallback caption uses key DBSCheckSubmit with its own default text.
                retVal = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' FindMode shows DBSCheckSubmit only when a date is set; other modes always show it under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckSubmit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheckSubmit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        If Moderator_DBSCheckSubmit Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckRef is a string field with MaxLength 30 in its attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property Moderator_DBSCheckRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckRef Value)"
            ' Nothing when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.DBSCheckRef
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSCheckRef_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_DBSCheckRef", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' String visibility rule keyed on Moderator_DBSCheckRef.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheckRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' Nothing = "" is True in VB, so a missing record hides the reference in
                        ' FindMode as a blank one does.
                        If Moderator_DBSCheckRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSFormSentToContactDate is a Date? lookup field.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormSentToContactDate")>
    Public ReadOnly Property Moderator_DBSFormSentToContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when the lookup record is absent.
            Return Moderator_TeacherLK?.DBSFormSentToContactDate
        End Get
    End Property

    ''' <summary>
    ''' Display string for the sent date, empty when no date is held.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormSentToContactDate_Formatted As String
        Get
            Dim retVal As String = ""
            ' UserGetFormattedValue result wins when it reports True.
            If Not UserGetFormattedValue("Moderator_DBSFormSentToContactDate", retVal) Then
                If Moderator_DBSFormSentToContactDate IsNot Nothing Then
                    ' Same dd-MMM-yy pattern and UI culture as the other dates here, so all date
                    ' displays stay consistent.
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_DBSFormSentToContactDate)
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSFormSentToContactDate_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_DBSFormSentToContactDate", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Date visibility rule: only FindMode with an unset date hides the field under Notspecified.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormSentToContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSFormSentToContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' The getter re-reads the lookup for this check.
                        If Moderator_DBSFormSentToContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSFormReturnedFromContactDate follows the same Date? pattern as the sent date.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSFormReturnedFromContactDate")>
    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.DBSFormReturnedFromContactDate
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate_Formatted As String
        Get
            Dim retVal As String = ""
            ' Override formatting first; the built-in pattern is used only when it reports False.
            If Not UserGetFormattedValue("Moderator_DBSFormReturnedFromContactDate", retVal) Then
                If Moderator_DBSFormReturnedFromContactDate IsNot Nothing Then
                    ' A present date is formatted as dd-MMM-yy with CurrentUICulture; an absent
                    ' one keeps retVal empty.
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_DBSFormReturnedFromContactDate)
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_DBSFormReturnedFromContactDate", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Notspecified hides this field only in FindMode with no date set.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSFormReturnedFromContactDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSFormReturnedFromContactDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' Is Nothing is true both without a record and with a record lacking this
                        ' date.
                        If Moderator_DBSFormReturnedFromContactDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DBSCheckNotes is a string field limited in its attribute to MaxLength 255.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckNotes", MaxLength:=255)>
    Public ReadOnly Property Moderator_DBSCheckNotes As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DBSCheckNotes Value)"
            ' Nothing when no lookup record exists.
            Return Moderator_TeacherLK?.DBSCheckNotes
        End Get
    End Property

    Public ReadOnly Property Moderator_DBSCheckNotes_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_DBSCheckNotes", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' String rule: blank or Nothing notes are hidden in FindMode under Notspecified.
    ''' </summary>
    Public ReadOnly Property Moderator_DBSCheckNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_DBSCheckNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' VB's string = makes a Nothing value compare equal to "", so this also
                        ' hides the field when the record is absent.
                        If Moderator_DBSCheckNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistrationExpires is a Date? lookup field.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationExpires")>
    Public ReadOnly Property Moderator_EWCRegistrationExpires As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when Moderator_TeacherLK is Nothing.
            Return Moderator_TeacherLK?.EWCRegistrationExpires
        End Get
    End Property

    Public ReadOnly Property Moderator_EWCRegistrationExpires_Formatted As String
        Get
            Dim retVal As String = ""
            ' UserGetFormattedValue takes precedence over the built-in date format.
            If Not UserGetFormattedValue("Moderator_EWCRegistrationExpires", retVal) Then
                If Moderator_EWCRegistrationExpires IsNot Nothing Then
                    ' dd-MMM-yy under CurrentUICulture; Moderator_EWCRegistrationExpires is read
                    ' again here.
                    retVal = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Moderator_EWCRegistrationExpires)
                End If
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property Moderator_EWCRegistrationExpires_Label As String
        Get
            Dim retVal As String = ""
            If Not UserGetLabelDsc("Moderator_EWCRegistrationExpires", retVal) Then
                retVal = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
            End If
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' FindMode hides this field when the expiry date is unset; other modes show it under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Moderator_EWCRegistrationExpires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Moderator_EWCRegistrationExpires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ScreenMode.FindMode Then
                        ' The check re-reads the lookup record, so it follows the record's current
                        ' state.
                        If Moderator_EWCRegistrationExpires Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EWCRegistrationCategory is a non-nullable Integer, so it cannot report an unset value.
    ''' </summary>
    <VSEditor("tblTeacher", "EWCRegistrationCategory")>
    Public ReadOnly Property Moderator_EWCRegistrationCategory As Integer
        Get
            ' Design mode returns 0 without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return 0
            ' ?. gives Integer?; If(..., 0) maps a missing record to 0, which cannot be told apart
            ' from a stored 0.
            Return If(Moderator_TeacherLK?.EWCRegistrationCategory, 0)
        End Get
    End Property

#End Region
End Class
