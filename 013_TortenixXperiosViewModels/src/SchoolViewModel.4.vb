' Exposes read-only values taken from the school's related lookup records (local authority,
' prospectus, school category, school type and the manager teacher), each with a caption and a
' visibility flag. Every value getter returns a fixed placeholder when Bootstrapper.IsDesignMode
' is set, and otherwise reads its field from the matching lookup object through a null-conditional
' access, so a missing lookup yields Nothing or a default. Caption getters first let the
' UserGetLabelDsc hook supply the text, then fall back to XperiosLanguage with a key and an
' English default. Visibility getters let UserCodeCheckVisibility decide first; only when it
' reports Notspecified does the code apply its own rule, which for most fields hides an empty
' value while creating. Date fields also get a formatted string, either from the
' UserGetFormattedValue hook or from a fixed pattern.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class SchoolViewModel

    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region " Properties "

    ''' <summary>
    ''' The attribute carries the table tblLocalAuthority, the column LocalAuthorityNo and a maximum
    ''' length of 10. The value is read through LocalAuthority_LocalAuthorityLK, so it changes only
    ''' when that lookup object changes.
    ''' </summary>
    <VSEditor("tblLocalAuthority", "LocalAuthorityNo", MaxLength:=10)>
    Public ReadOnly Property LocalAuthority_LocalAuthorityNo As String ' Fk_Fk_LocalAuthorityLocalAuthorityFkGuid_LocalAuthorityNo '
        Get
            ' In design mode a bracketed placeholder is returned and the lookup is never touched,
            ' so no loaded record is needed.
            If Bootstrapper.IsDesignMode Then Return "(LocalAuthorityNo Value)"
            ' When LocalAuthority_LocalAuthorityLK is Nothing the ?. operator short-circuits and
            ' the property returns Nothing instead of throwing; the visibility rule below relies
            ' on this.
            Return LocalAuthority_LocalAuthorityLK?.LocalAuthorityNo
        End Get
    End Property
    ''' <summary>
    ''' The caption resolves in two steps: the user hook first, then the language table under key
    ''' LocalAuthorityNo with "Local Authority No" as the default text.
    ''' </summary>
    Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Label As String ' Fk_Fk_LocalAuthorityLocalAuthorityFkGuid_LocalAuthorityNo '
        Get
            Dim strResult As String = ""
            ' When the hook returns True, strResult is returned as the hook left it, so a user
            ' caption overrides the language table. NameOf keeps the hook key equal to the value
            ' property's name even after a rename.
            If Not UserGetLabelDsc(NameOf(LocalAuthority_LocalAuthorityNo), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("LocalAuthorityNo", "Local Authority No")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' A three-way decision. Hide and Show from UserCodeCheckVisibility win outright, and
    ''' Notspecified falls back to the view-mode rule. The Select has no Case Else, so any other
    ''' returned value drops through to the final Return False.
    ''' </summary>
    Public ReadOnly Property LocalAuthority_LocalAuthorityNo_Visible As Boolean  ' Fk_Fk_LocalAuthorityLocalAuthorityFkGuid_LocalAuthorityNo '
        Get
            Select Case UserCodeCheckVisibility(NameOf(LocalAuthority_LocalAuthorityNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The VB = operator treats Nothing as equal to "", so in Create mode the field
                    ' is hidden both when no local authority is loaded and when its number is
                    ' empty. Example: ViewMode Create with no lookup gives Nothing = "" → True, so
                    ' the getter returns False; the same state in Edit returns True.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (LocalAuthority_LocalAuthorityNo = "") Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value outside the three handled cases.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The hook key is the literal "LocalAuthority_Archive", while the language key is the shared
    ''' "Archive". The hook can therefore caption this lookup's archive field apart from the other
    ''' lookups' archive fields, which all fall back to the same text.
    ''' </summary>
    Public ReadOnly Property LocalAuthority_Archive_Label As String ' Fk_Fk_LocalAuthorityLocalAuthorityFkGuid_Archive '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("LocalAuthority_Archive", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' Under Notspecified every branch returns True, so the three mode checks do not change the
    ''' result and only the hook can hide this field.
    ''' </summary>
    Public ReadOnly Property LocalAuthority_Archive_Visible As Boolean  ' Fk_Fk_LocalAuthorityLocalAuthorityFkGuid_Archive '
        Get
            Select Case UserCodeCheckVisibility("LocalAuthority_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then Return True
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute maps this value to tblProspectus.ProspectusDsc with a maximum length of 100.
    ''' The value comes from Prospectus_ProspectusLK, the same lookup that feeds every Prospectus_
    ''' property in this file.
    ''' </summary>
    <VSEditor("tblProspectus", "ProspectusDsc", MaxLength:=100)>
    Public ReadOnly Property Prospectus_ProspectusDsc As String ' Fk_Fk_ProspectusProspectusFkGuid_ProspectusDsc '
        Get
            If Bootstrapper.IsDesignMode Then Return "(ProspectusDsc Value)"
            ' When no prospectus is loaded, this returns Nothing rather than an empty string.
            Return Prospectus_ProspectusLK?.ProspectusDsc
        End Get
    End Property
    ''' <summary>
    ''' The caption falls back to language key ProspectusDsc with default "Prospectus", so the
    ''' displayed text differs from the property name.
    ''' </summary>
    Public ReadOnly Property Prospectus_ProspectusDsc_Label As String ' Fk_Fk_ProspectusProspectusFkGuid_ProspectusDsc '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Prospectus_ProspectusDsc), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("ProspectusDsc", "Prospectus")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Prospectus_ProspectusDsc_Visible As Boolean  ' Fk_Fk_ProspectusProspectusFkGuid_ProspectusDsc '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_ProspectusDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The Create-mode rule hides the description when the prospectus lookup is
                    ' missing or its description is empty, because Nothing compares equal to "" in
                    ' VB.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Prospectus_ProspectusDsc = "") Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the string fields, this value is a non-nullable Boolean, so an absent lookup has to
    ''' collapse into a concrete value.
    ''' </summary>
    <VSEditor("tblProspectus", "Assignable")>
    Public ReadOnly Property Prospectus_Assignable As Boolean ' Fk_Fk_ProspectusProspectusFkGuid_Assignable '
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If(..., False) turns a missing prospectus into False, so callers see the same result
            ' for "no prospectus" and "prospectus not assignable".
            Return If(Prospectus_ProspectusLK?.Assignable, False)
        End Get
    End Property
    Public ReadOnly Property Prospectus_Assignable_Label As String ' Fk_Fk_ProspectusProspectusFkGuid_Assignable '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Prospectus_Assignable), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Assignable", "Assignable")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' There is no empty-value test here; with Notspecified the flag is shown in every mode,
    ''' including Create where it always reads False without a lookup.
    ''' </summary>
    Public ReadOnly Property Prospectus_Assignable_Visible As Boolean  ' Fk_Fk_ProspectusProspectusFkGuid_Assignable '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_Assignable))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then Return True
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' BusinessType is exposed as a plain Guid, not a Nullable, so it cannot represent "no value"
    ''' directly.
    ''' </summary>
    <VSEditor("tblProspectus", "BusinessType")>
    Public ReadOnly Property Prospectus_BusinessType As Guid ' Fk_Fk_ProspectusProspectusFkGuid_BusinessType '
        Get
            ' Design mode returns a Guid parsed from a fixed literal instead of reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing prospectus becomes Guid.Empty here. In contrast, SchoolType and
            ' SchoolCategory below stay Nullable and return Nothing.
            Return If(Prospectus_ProspectusLK?.BusinessType, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Prospectus_BusinessType_Label As String ' Fk_Fk_ProspectusProspectusFkGuid_BusinessType '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Prospectus_BusinessType), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("BusinessType", "Business Type")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Prospectus_BusinessType_Visible As Boolean  ' Fk_Fk_ProspectusProspectusFkGuid_BusinessType '
        Get
            ' Under Notspecified the business type is shown in every mode, even in Create when the
            ' value is only the Guid.Empty fallback.
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_BusinessType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then Return True
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid: Nothing means either no prospectus is loaded or the prospectus has no school
    ''' type; the two cases are not distinguished.
    ''' </summary>
    <VSEditor("tblProspectus", "SchoolType")>
    Public ReadOnly Property Prospectus_SchoolType As Guid? ' Fk_Fk_ProspectusProspectusFkGuid_SchoolType '
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No fallback is applied, so the Nothing from ?. passes straight through to callers.
            Return Prospectus_ProspectusLK?.SchoolType
        End Get
    End Property
    Public ReadOnly Property Prospectus_SchoolType_Label As String ' Fk_Fk_ProspectusProspectusFkGuid_SchoolType '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Prospectus_SchoolType), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("SchoolType", "School Type")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Prospectus_SchoolType_Visible As Boolean  ' Fk_Fk_ProspectusProspectusFkGuid_SchoolType '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_SchoolType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' HasValue is the emptiness test for this Nullable Guid. In Create mode an
                    ' unset school type hides the field. Design mode returns a parsed Guid, so
                    ' HasValue is True and the Create rule does not hide it.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Not Prospectus_SchoolType.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same shape as Prospectus_SchoolType: a Nullable Guid read from Prospectus_ProspectusLK with
    ''' no fallback.
    ''' </summary>
    <VSEditor("tblProspectus", "SchoolCategory")>
    Public ReadOnly Property Prospectus_SchoolCategory As Guid? ' Fk_Fk_ProspectusProspectusFkGuid_SchoolCategory '
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Prospectus_ProspectusLK?.SchoolCategory
        End Get
    End Property
    Public ReadOnly Property Prospectus_SchoolCategory_Label As String ' Fk_Fk_ProspectusProspectusFkGuid_SchoolCategory '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Prospectus_SchoolCategory), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("SchoolCategory", "School Category")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Prospectus_SchoolCategory_Visible As Boolean  ' Fk_Fk_ProspectusProspectusFkGuid_SchoolCategory '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Prospectus_SchoolCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Create mode the category is hidden while it has no value, and it is shown
                    ' in Edit and View regardless of value.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Not Prospectus_SchoolCategory.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The hook key "Prospectus_Archive" keeps this caption separate from the other archive
    ''' captions, which share the "Archive" language key.
    ''' </summary>
    Public ReadOnly Property Prospectus_Archive_Label As String ' Fk_Fk_ProspectusProspectusFkGuid_Archive '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("Prospectus_Archive", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Prospectus_Archive_Visible As Boolean  ' Fk_Fk_ProspectusProspectusFkGuid_Archive '
        Get
            ' Only the hook can hide this field; every Notspecified path returns True.
            Select Case UserCodeCheckVisibility("Prospectus_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then Return True
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This description comes from SchoolCategory_SchoolCategoryLK, a lookup separate from the
    ''' prospectus; its maximum length is 30.
    ''' </summary>
    <VSEditor("tblSchoolCategory", "SchoolCategoryDsc", MaxLength:=30)>
    Public ReadOnly Property SchoolCategory_SchoolCategoryDsc As String ' Fk_Fk_SchoolCategorySchoolCategoryFkGuid_SchoolCategoryDsc '
        Get
            ' The placeholder text keeps the design-mode value non-empty, so the Create-mode empty
            ' test below does not hide it.
            If Bootstrapper.IsDesignMode Then Return "(SchoolCategoryDsc Value)"
            Return SchoolCategory_SchoolCategoryLK?.SchoolCategoryDsc
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_SchoolCategoryDsc_Label As String ' Fk_Fk_SchoolCategorySchoolCategoryFkGuid_SchoolCategoryDsc '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(SchoolCategory_SchoolCategoryDsc), strResult) Then
                ' The fallback caption "School Category" is the same as for
                ' Prospectus_SchoolCategory. Only the hook key, taken by NameOf, tells the two
                ' apart.
                strResult = XperiosLanguage.GetLanguageString("SchoolCategoryDsc", "School Category")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_SchoolCategoryDsc_Visible As Boolean  ' Fk_Fk_SchoolCategorySchoolCategoryFkGuid_SchoolCategoryDsc '
        Get
            Select Case UserCodeCheckVisibility(NameOf(SchoolCategory_SchoolCategoryDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Missing lookup or empty description both count as empty and hide the field
                    ' in Create mode.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (SchoolCategory_SchoolCategoryDsc = "") Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_Archive_Label As String ' Fk_Fk_SchoolCategorySchoolCategoryFkGuid_Archive '
        Get
            Dim strResult As String = ""
            ' This literal key pairs with SchoolCategory_Archive_Visible below, which uses the
            ' same string for the visibility hook.
            If Not UserGetLabelDsc("SchoolCategory_Archive", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property SchoolCategory_Archive_Visible As Boolean  ' Fk_Fk_SchoolCategorySchoolCategoryFkGuid_Archive '
        Get
            ' Every Notspecified branch returns True, so in all three modes the field shows unless
            ' the hook says Hide.
            Select Case UserCodeCheckVisibility("SchoolCategory_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then Return True
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read from SchoolType_SchoolTypeLK with a maximum length of 50; the SchoolYear values below
    ''' use the same lookup.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolTypeDsc", MaxLength:=50)>
    Public ReadOnly Property SchoolType_SchoolTypeDsc As String ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolTypeDsc '
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolTypeDsc Value)"
            Return SchoolType_SchoolTypeLK?.SchoolTypeDsc
        End Get
    End Property
    Public ReadOnly Property SchoolType_SchoolTypeDsc_Label As String ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolTypeDsc '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(SchoolType_SchoolTypeDsc), strResult) Then
                ' The fallback caption "School Type" matches Prospectus_SchoolType's caption; the
                ' NameOf key is what lets the hook distinguish them.
                strResult = XperiosLanguage.GetLanguageString("SchoolTypeDsc", "School Type")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property SchoolType_SchoolTypeDsc_Visible As Boolean  ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolTypeDsc '
        Get
            Select Case UserCodeCheckVisibility(NameOf(SchoolType_SchoolTypeDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden during Create when the school type lookup is absent or its
                    ' description is empty; always shown in Edit and View.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (SchoolType_SchoolTypeDsc = "") Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An Integer column, so the absence of a lookup must map to a number: 0 here, and 1 in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolYearFrom")>
    Public ReadOnly Property SchoolType_SchoolYearFrom As Integer ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolYearFrom '
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' If(..., 0) converts a missing lookup to 0, which the visibility rule then reads as
            ' "empty".
            Return If(SchoolType_SchoolTypeLK?.SchoolYearFrom, 0)
        End Get
    End Property
    Public ReadOnly Property SchoolType_SchoolYearFrom_Label As String ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolYearFrom '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(SchoolType_SchoolYearFrom), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("SchoolYearFrom", "School Year From")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property SchoolType_SchoolYearFrom_Visible As Boolean  ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolYearFrom '
        Get
            Select Case UserCodeCheckVisibility(NameOf(SchoolType_SchoolYearFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' 0 serves as the empty marker. In Create mode, a missing school type or a
                    ' stored year of 0 hides the field. Example: SchoolType_SchoolTypeLK is
                    ' Nothing, so the value falls back to 0 and Create returns False. Design mode
                    ' returns 1, so the field stays visible there.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (SchoolType_SchoolYearFrom = 0) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Paired with SchoolType_SchoolYearFrom; both come from the same lookup and use the same 0
    ''' fallback and design value of 1.
    ''' </summary>
    <VSEditor("tblSchoolType", "SchoolYearTo")>
    Public ReadOnly Property SchoolType_SchoolYearTo As Integer ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolYearTo '
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(SchoolType_SchoolTypeLK?.SchoolYearTo, 0)
        End Get
    End Property
    Public ReadOnly Property SchoolType_SchoolYearTo_Label As String ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolYearTo '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(SchoolType_SchoolYearTo), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("SchoolYearTo", "School Year To")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property SchoolType_SchoolYearTo_Visible As Boolean  ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_SchoolYearTo '
        Get
            Select Case UserCodeCheckVisibility(NameOf(SchoolType_SchoolYearTo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same 0-means-empty rule as SchoolYearFrom, so in Create mode a genuine year
                    ' of 0 is also hidden.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (SchoolType_SchoolYearTo = 0) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property SchoolType_Archive_Label As String ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_Archive '
        Get
            Dim strResult As String = ""
            ' The literal "SchoolType_Archive" is shared with the visibility hook below, so both
            ' caption and visibility for this field are keyed the same way.
            If Not UserGetLabelDsc("SchoolType_Archive", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property SchoolType_Archive_Visible As Boolean  ' Fk_Fk_SchoolTypeSchoolTypeFkGuid_Archive '
        Get
            ' Visibility depends only on the hook; Notspecified yields True in every mode.
            Select Case UserCodeCheckVisibility("SchoolType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then Return True
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Manager_ properties read from Manager_TeacherLK. This one is a Nullable Date, so a
    ''' missing teacher or an unset start date both give Nothing.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property Manager_DateStarted As Date? ' Fk_SchoolManagerTeacherFkGuid_DateStarted '
        Get
            ' Design mode returns a fixed date built with CDate from a literal, never reading the
            ' teacher lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Manager_TeacherLK?.DateStarted
        End Get
    End Property
    ''' <summary>
    ''' A display string for the start date. The UserGetFormattedValue hook may supply the text;
    ''' otherwise a present date is formatted, and a missing date yields "".
    ''' </summary>
    Public ReadOnly Property Manager_DateStarted_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(Manager_DateStarted), strResult) Then
                If Manager_DateStarted.HasValue Then
                    ' The pattern dd-MMM-yy gives a two-digit day, the UI culture's abbreviated
                    ' month name and a two-digit year. CurrentUICulture, not CurrentCulture,
                    ' decides the month name. The early Return bypasses strResult.
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DateStarted)
                End If
            End If
            ' Reached when the hook supplied text, or when no hook text and no date exist, in
            ' which case the initial "" is returned.
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_DateStarted_Label As String ' Fk_SchoolManagerTeacherFkGuid_DateStarted '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_DateStarted), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_DateStarted_Visible As Boolean  ' Fk_SchoolManagerTeacherFkGuid_DateStarted '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_DateStarted))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' HasValue is the emptiness test: while creating, the start date is hidden
                    ' until the manager teacher has one.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Not Manager_DateStarted.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property Manager_DateFinished As Date? ' Fk_SchoolManagerTeacherFkGuid_DateFinished '
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Manager_TeacherLK?.DateFinished
        End Get
    End Property
    ''' <summary>
    ''' Works like Manager_DateStarted_Formatted: hook text first, then dd-MMM-yy under the UI
    ''' culture, and "" when the date is absent.
    ''' </summary>
    Public ReadOnly Property Manager_DateFinished_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(Manager_DateFinished), strResult) Then
                If Manager_DateFinished.HasValue Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DateFinished)
                End If
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_DateFinished_Label As String ' Fk_SchoolManagerTeacherFkGuid_DateFinished '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_DateFinished), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_DateFinished_Visible As Boolean  ' Fk_SchoolManagerTeacherFkGuid_DateFinished '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_DateFinished))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Create mode the finish date is hidden while the manager teacher has none
                    ' or no teacher is loaded.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Not Manager_DateFinished.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps to tblTeacher.PayReference with a maximum length of 20, read from Manager_TeacherLK.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property Manager_PayReference As String ' Fk_SchoolManagerTeacherFkGuid_PayReference '
        Get
            If Bootstrapper.IsDesignMode Then Return "(PayReference Value)"
            Return Manager_TeacherLK?.PayReference
        End Get
    End Property
    Public ReadOnly Property Manager_PayReference_Label As String ' Fk_SchoolManagerTeacherFkGuid_PayReference '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_PayReference), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_PayReference_Visible As Boolean  ' Fk_SchoolManagerTeacherFkGuid_PayReference '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_PayReference))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing teacher yields Nothing, which equals "" under VB string
                    ' comparison, so the field is hidden during Create in that case too.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Manager_PayReference = "") Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Nullable Date from the teacher lookup, with the same design-mode placeholder as the other
    ''' Manager_ dates.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property Manager_DOB As Date? ' Fk_SchoolManagerTeacherFkGuid_DOB '
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Manager_TeacherLK?.DOB
        End Get
    End Property
    Public ReadOnly Property Manager_DOB_Formatted As String
        Get
            Dim strResult As String = ""
            ' Hook text is preferred. Otherwise a present DOB is formatted as dd-MMM-yy using the
            ' UI culture, and an absent one gives "".
            If Not UserGetFormattedValue(NameOf(Manager_DOB), strResult) Then
                If Manager_DOB.HasValue Then
                    Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Manager_DOB)
                End If
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_DOB_Label As String ' Fk_SchoolManagerTeacherFkGuid_DOB '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_DOB), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_DOB_Visible As Boolean  ' Fk_SchoolManagerTeacherFkGuid_DOB '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_DOB))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden in Create mode while DOB has no value; shown in Edit and View even
                    ' when empty.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Not Manager_DOB.HasValue) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False without reading the lookup; otherwise the value is read from
    ''' Manager_TeacherLK through ?..
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property Manager_QualifiedTeacher As Boolean ' Fk_SchoolManagerTeacherFkGuid_QualifiedTeacher '
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Manager_TeacherLK?.QualifiedTeacher
        End Get
    End Property
    Public ReadOnly Property Manager_QualifiedTeacher_Label As String ' Fk_SchoolManagerTeacherFkGuid_QualifiedTeacher '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_QualifiedTeacher), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_QualifiedTeacher_Visible As Boolean  ' Fk_SchoolManagerTeacherFkGuid_QualifiedTeacher '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_QualifiedTeacher))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no empty check for this flag; under Notspecified it is shown in
                    ' every mode.
                    If ViewMode = ViewModeEnum.Create Then Return True
                    If ViewMode = ViewModeEnum.Edit Then Return True
                    If ViewMode = ViewModeEnum.View Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps to tblTeacher.DfEENo with a maximum length of 12. Design mode returns a bracketed
    ''' placeholder.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property Manager_DfEENo As String ' Fk_SchoolManagerTeacherFkGuid_DfEENo '
        Get
            If Bootstrapper.IsDesignMode Then Return "(DfEENo Value)"
            Return Manager_TeacherLK?.DfEENo
        End Get
    End Property
    Public ReadOnly Property Manager_DfEENo_Label As String ' Fk_SchoolManagerTeacherFkGuid_DfEENo '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_DfEENo), strResult) Then
                ' The fallback language key is DfEENo, and its default text is used as written
                ' when the language table has no entry.
                strResult = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_DfEENo_Visible As Boolean  ' Fk_SchoolManagerTeacherFkGuid_DfEENo '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_DfEENo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing teacher or an empty number hides the field during Create; Edit and
                    ' View always show it.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Manager_DfEENo = "") Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps to tblTeacher.TravelBase with a maximum length of 30, read from Manager_TeacherLK.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property Manager_TravelBase As String ' Fk_SchoolManagerTeacherFkGuid_TravelBase '
        Get
            If Bootstrapper.IsDesignMode Then Return "(TravelBase Value)"
            Return Manager_TeacherLK?.TravelBase
        End Get
    End Property
    Public ReadOnly Property Manager_TravelBase_Label As String ' Fk_SchoolManagerTeacherFkGuid_TravelBase '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_TravelBase), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property Manager_TravelBase_Visible As Boolean  ' Fk_SchoolManagerTeacherFkGuid_TravelBase '
        Get
            Select Case UserCodeCheckVisibility(NameOf(Manager_TravelBase))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same Create-mode rule as the other string fields: Nothing or "" hides the
                    ' value while creating.
                    If (ViewMode = ViewModeEnum.Create) AndAlso (Manager_TravelBase = "") Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Nullable Guid read from the teacher lookup. Design mode returns a Guid parsed from a fixed
    ''' literal instead.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property Manager_Area As Guid? ' Fk_SchoolManagerTeacherFkGuid_Area '
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Manager_TeacherLK?.Area
        End Get
    End Property
    ''' <summary>
    ''' The hook key comes from NameOf(Manager_Area), and the fallback language key is Area with
    ''' default text "Area".
    ''' </summary>
    Public ReadOnly Property Manager_Area_Label As String ' Fk_SchoolManagerTeacherFkGuid_Area '
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(Manager_Area), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return strResult
        End Get
    End Property

#End Region

End Class
