' Exposes fields of the pupil record reached through PupilID_PupilLK as read-only, bindable
' properties of this view model, covering disabilities, care status, contacts, education and
' nationality. Each field comes as a group: the value itself, a _Label text, usually a _Visible
' flag, and for coded or dated fields a _Formatted display string. Every value getter reads
' through PupilID_PupilLK, so all of them yield nothing or a type default when no pupil record is
' attached, and in design mode they return fixed values instead. Label, formatted and visibility
' getters first ask per-user overrides keyed by the property name, then fall back to built-in
' rules.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Services
Imports Tortenix.Models
Imports System.ComponentModel.DataAnnotations
Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

    ''' <summary>
    ''' Label getter: asks UserGetLabelDsc for a user-defined caption keyed by the property name,
    ''' and only when that call reports no caption does it fall back to
    ''' EnsembleViewModel.GetTextString with a text key and a default English text.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim s As String = ""
            ' NameOf is resolved at compile time to "PupilID_Disability2", so renaming the
            ' property also changes the key that stored label overrides must match. When the call
            ' returns True, s is returned as that call left it.
            If Not UserGetLabelDsc(NameOf(PupilID_Disability2), s) Then
                s = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two tiers: an explicit Hidden or Visible user setting wins
    ''' outright, and only Undefined applies the default rule of hiding empty fields in the Summary
    ''' view.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            ' The visibility lookup runs on every read of the property; nothing is cached here, so
            ' a changed setting takes effect the next time a binding re-reads it.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' For a Guid? this test is True both when the pupil record stores no value
                        ' and when no pupil record is attached, because the value getter yields
                        ' Nothing in both cases.
                        If PupilID_Disability2 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            ' Reached only for a CheckVisibilityEnum value other than the three handled above, and
            ' such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tags the property with the table and column names that the VSEditor attribute receives; the
    ''' getter below is read-only, so this class offers no way to write the value back.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            ' In design mode the getter returns a fixed value without touching PupilID_PupilLK, so
            ' a designer can render the view with no record loaded.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional ?. returns Nothing instead of throwing when PupilID_PupilLK is
            ' Nothing, which keeps the getter usable before a pupil is loaded.
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim s As String = ""
            ' The override key is "PupilID_Disability3"; the fallback text key "Disability3" omits
            ' the prefix, so both keys must be kept in step if the field is renamed.
            If Not UserGetLabelDsc(NameOf(PupilID_Disability3), s) Then
                s = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            ' Same two-tier rule as the other disability fields; each disability slot is judged on
            ' its own, so slot 3 can be hidden while slot 2 shows.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    ' Worked case: setting Undefined, Summary view, pupil with no third
                    ' disability, so PupilID_Disability3 is Nothing and the field is hidden; the
                    ' same pupil in any non-Summary view shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        If PupilID_Disability3 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returns Nothing when either the record is absent or its Disability4 value is
            ' Nothing; callers cannot tell the two apart from this property alone.
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability4), s) Then
                s = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            ' Hidden and Visible come from the user's settings for "PupilID_Disability4"; only
            ' Undefined looks at ViewMode and the value.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Re-invokes the value getter, so in design mode this sees the fixed
                        ' non-null value and keeps the field visible in Summary view.
                        If PupilID_Disability4 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reads Disability5 from the same attached record as the other slots; the slots are
            ' separate properties, not a collection, so adding a slot means adding a full value,
            ' label and visibility group.
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability5), s) Then
                s = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability5))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Empty check for slot 5; in the Summary view a pupil with fewer than five
                        ' disabilities has this row hidden.
                        If PupilID_Disability5 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when PupilID_PupilLK is Nothing or the record holds no sixth disability.
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability6), s) Then
                s = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability6))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Summary view hides slot 6 only when it has no value; any non-null value
                        ' shows, whatever it refers to.
                        If PupilID_Disability6 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Same pattern as the other slots; the result is Nothing when no pupil record is
            ' attached.
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability7), s) Then
                s = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability7))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Hides slot 7 in the Summary view when it has no value.
                        If PupilID_Disability7 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Last of the disability slots read here; it also yields Nothing when no record is
            ' attached.
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability8), s) Then
                s = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability8))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Hides slot 8 in the Summary view when it has no value; non-Summary views
                        ' show it even when empty.
                        If PupilID_Disability8 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer, not nullable, so the view always receives a number.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.isDesignMode Then Return 1
            ' If(x, 0) turns a missing record or a missing value into 0, so a caller cannot tell
            ' "no record" from an actual offset of 0.
            Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim s As String = ""
            ' Override key "PupilID_SchoolYearOffset"; fallback text key "SchoolYearOffset" with
            ' default "School Year Offset".
            If Not UserGetLabelDsc(NameOf(PupilID_SchoolYearOffset), s) Then
                s = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_SchoolYearOffset))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Zero stands in for empty here: a pupil whose stored offset is exactly 0
                        ' is hidden in the Summary view just like one with no record, while 1 or
                        ' -1 stays visible.
                        If PupilID_SchoolYearOffset = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 marks this as a one-character code; the _Formatted property below turns it into
    ''' display text.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' The design-mode value is a code handled below, so the formatted property shows
            ' readable text in the designer too.
            If Bootstrapper.isDesignMode Then Return "N"
            ' Returns the raw code, or Nothing when no pupil record is attached.
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property
    ''' <summary>
    ''' Formatted getter: a user formatter registered for "PupilID_BeenInCare" takes precedence;
    ''' otherwise the one-letter code is mapped to fixed English text.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_BeenInCare), s) Then
                ' An absent code gives an empty string, so bindings never receive Nothing from
                ' this property.
                If PupilID_BeenInCare Is Nothing Then
                    s = ""
                Else
                    ' Worked mapping: "Y" gives "Yes" and "N" gives "No"; a code outside N, P and
                    ' Y, for example "X", falls to Case Else and gives an empty string rather than
                    ' the raw code.
                    Select Case PupilID_BeenInCare
                        Case "N" : s = "No"
                        Case "P" : s = "Prefer no to say"
                        Case "Y" : s = "Yes"
                        ' Unknown codes are displayed as blank text, not as an error.
                        Case Else : s = ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim s As String = ""
            ' Label override key "PupilID_BeenInCare"; the fallback key is "BeenInCare".
            If Not UserGetLabelDsc(NameOf(PupilID_BeenInCare), s) Then
                s = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_BeenInCare))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' VB's string = operator treats Nothing as equal to "", so both a missing
                        ' record and an empty code hide the field in the Summary view. The test
                        ' uses the raw code, not the formatted text, so an unmapped code such as
                        ' "X" stays visible with a blank formatted value.
                        If PupilID_BeenInCare = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free-text field; MaxLength 50 is carried on the attribute, and nothing in this getter checks
    ''' or trims the length.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            ' Design mode shows a literal text so the layout can be judged with content present.
            If Bootstrapper.isDesignMode Then Return "(TimeInCare Value)"
            ' Nothing when no record is attached; no default string is substituted here.
            Return PupilID_PupilLK?.TimeInCare
        End Get
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_TimeInCare), s) Then
                s = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            ' Standard two-tier visibility; user settings for "PupilID_TimeInCare" override the
            ' empty-value rule.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_TimeInCare))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Nothing and "" both count as empty here; text made only of spaces is not
                        ' equal to "" and so stays visible in the Summary view.
                        If PupilID_TimeInCare = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean rather than nullable, so the view always gets True or False.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' A missing pupil record reads as False, the same as a stored False.
            Return If(PupilID_PupilLK?.YoungCarer, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_YoungCarer), s) Then
                s = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            ' User Hidden or Visible settings still apply to this flag.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_YoungCarer))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    ' Unlike the other fields, both branches return True: a Boolean has no empty
                    ' state, so with an Undefined setting the field is shown in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        Return True
                    End If
                    Return True
            End Select
            ' Only a CheckVisibilityEnum value outside the three handled cases hides this flag.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Identifier of the first contact, held as Guid? so that having no contact can be expressed.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no pupil record is attached or no first contact is stored.
            Return PupilID_PupilLK?.Contact1ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim s As String = ""
            ' Override key "PupilID_Contact1ID"; the fallback text key is "Contact1ID".
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1ID), s) Then
                s = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1ID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Summary view hides the row when no first contact is linked.
                        If PupilID_Contact1ID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Read independently of Contact1ID; a second contact can be present while the first is
            ' Nothing.
            Return PupilID_PupilLK?.Contact2ID
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2ID), s) Then
                s = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2ID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Judged separately from contact 1, so in the Summary view either contact
                        ' row can show while the other is hidden.
                        If PupilID_Contact2ID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for the first contact, held as a Guid? identifier rather than text.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no record is attached or no relationship type is stored.
            Return PupilID_PupilLK?.Contact1RelationshipType
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1RelationshipType), s) Then
                s = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Only this field's own value is tested; a relationship type with no
                        ' Contact1ID set is still shown, and a contact with no type hides just
                        ' this row.
                        If PupilID_Contact1RelationshipType Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Counterpart for the second contact; it follows the same null rules as the first.
            Return PupilID_PupilLK?.Contact2RelationshipType
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2RelationshipType), s) Then
                s = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Hidden in the Summary view only when the second contact's relationship
                        ' type is Nothing.
                        If PupilID_Contact2RelationshipType Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text with MaxLength 250 on the attribute; the getter passes the stored text through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EducationEstablishment Value)"
            ' Nothing when no pupil record is attached.
            Return PupilID_PupilLK?.EducationEstablishment
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_EducationEstablishment), s) Then
                s = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_EducationEstablishment))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Nothing and "" are treated alike here, so an establishment left blank is
                        ' hidden in the Summary view.
                        If PupilID_EducationEstablishment = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable date; Nothing means no date is recorded or no record is attached.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            ' CDate parses the literal text under the current culture's rules on each design-mode
            ' read.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return PupilID_PupilLK?.ContactShareInfoQuestionDate
        End Get
    End Property
    ''' <summary>
    ''' Formatted getter: a user formatter for "PupilID_ContactShareInfoQuestionDate" wins;
    ''' otherwise the date is rendered as day, abbreviated month and two-digit year, and no date
    ''' gives an empty string.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim s As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ContactShareInfoQuestionDate), s) Then
                ' HasValue guards the format call, so a missing date leaves s as the empty string
                ' set above.
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' The month abbreviation comes from CurrentUICulture, not CurrentCulture, so
                    ' the UI language decides it: with an English UI, the seventh of March shows
                    ' as "07-Mar-" followed by the last two digits of the year. Dates a century
                    ' apart therefore show the same text.
                    s = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim s As String = ""
            ' Label override key "PupilID_ContactShareInfoQuestionDate"; the fallback key is
            ' "ContactShareInfoQuestionDate".
            If Not UserGetLabelDsc(NameOf(PupilID_ContactShareInfoQuestionDate), s) Then
                s = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_ContactShareInfoQuestionDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        ' Is Nothing on the Date? is True when no date is stored, which hides the
                        ' row in the Summary view.
                        If PupilID_ContactShareInfoQuestionDate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag for the first contact; a missing record reads as False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' If(x, False) turns an absent record or value into False, so False alone cannot show
            ' whether a record exists.
            Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1ShareInfoAllowed), s) Then
                s = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1ShareInfoAllowed))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    ' Returns True in both branches, so with an Undefined setting this flag is
                    ' visible in every view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Flag for the second contact, independent of the first contact's flag.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' Missing record or value reads as False.
            Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2ShareInfoAllowed), s) Then
                s = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            End If
            Return s
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2ShareInfoAllowed))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Undefined
                    ' As with the other Boolean flags, the Summary view does not hide this row
                    ' when the setting is Undefined.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Summary Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Short code field; MaxLength 3 is carried on the attribute and not enforced by this getter.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(NationalityCode Value)"
            ' Returns the stored code as is, or Nothing when no pupil record is attached.
            Return PupilID_PupilLK?.NationalityCode
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim s As String = ""
            ' Override key "PupilID_NationalityCode"; the fallback text key is "NationalityCode"
            ' with default "Nationality Code".
            If Not UserGetLabelDsc(NameOf(PupilID_NationalityCode), s) Then
                s = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
            End If
            Return s
        End Get
    End Property
#End Region

End Class
