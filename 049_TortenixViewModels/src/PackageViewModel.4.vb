' Exposes fields of the pupil record held in PupilID_PupilLK as read-only, bindable properties of
' PackageViewModel, one group of properties per column. A group holds the value getter, a _Label
' getter, a _Visible getter and, where the display text differs from the stored value, a
' _Formatted getter. Value getters read through PupilID_PupilLK on every call, so a missing record
' gives Nothing, or a fixed default for non-nullable types. Label, format and visibility getters
' first ask the base view model's user hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility), keyed by the property name from NameOf, and use their built-in rules
' only when no hook answers.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class PackageViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel


    ''' <summary>
    ''' Visibility follows a fixed order: an explicit Hide or Show from the user-code hook wins
    ''' outright; for Default, the field is hidden only in read-only view when it has no value, so
    ''' empty fields stay on screen while editing; any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            ' NameOf gives the key "PupilID_Disability5", so a user-code rule must be registered
            ' under that exact name. Renaming the property changes the key.
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Disability5))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    ' In any view mode other than ReadOnly this check is skipped and the field is
                    ' shown even when empty.
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        If Not PupilID_Disability5.HasValue Then Return False
                    End If
                    Return True
                ' Covers enum values other than the three handled above, which hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute links this property to the Disability6 column of tblPupil; the editor reads it
    ''' to find the column behind the binding.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As System.Nullable(Of System.Guid)
        Get
            ' In the designer no pupil record is loaded, so a fixed GUID is returned. Its HasValue
            ' is True, which keeps the field visible at design time.
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                ' The null-conditional gives Nothing when PupilID_PupilLK is not set, which the
                ' visibility getter treats the same as an empty column.
                Return PupilID_PupilLK?.Disability6
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the user hook when it returns True and fills ret; otherwise the text
    ''' lookup is called with the bare column name "Disability6" and "Disability 6" as the second
    ''' argument.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim ret As String = ""

            ' ret starts as "" and is passed to the hook, so when the hook fails the value it left
            ' in ret is overwritten by the fallback.
            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Disability6), ret)) Then ret = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as Disability5: in read-only view the field is hidden while
    ''' PupilID_Disability6 is Nothing, either because the column is null or because there is no
    ''' record.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Disability6))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        If Not PupilID_Disability6.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Disability7 follows the same nullable GUID pattern as Disability6. Only the column name, the
    ''' NameOf key and the text key differ.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                Return PupilID_PupilLK?.Disability7
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Disability7), ret)) Then ret = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Disability7))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' HasValue is False both for a null column and for a missing
                        ' PupilID_PupilLK, so neither case is shown read-only.
                        If Not PupilID_Disability7.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Disability8 group repeats the same pattern for the next column of tblPupil.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                Return PupilID_PupilLK?.Disability8
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Disability8), ret)) Then ret = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Disability8))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Read-only hide rule for Disability8; editing views skip this line and
                        ' always show the field.
                        If Not PupilID_Disability8.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Unlike the GUID columns, this value is a plain Integer, so the getter can never return
    ''' Nothing to the binding.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer shows a non-zero value, so the read-only visibility rule below
                ' keeps the field visible there.
                Return CType(1, Global.System.Int32)
            Else
                ' If(...,0) collapses a missing record or a null column to 0. A binding therefore
                ' cannot tell "no record" from an offset of zero.
                Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_SchoolYearOffset), ret)) Then ret = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            ' Visibility key is "PupilID_SchoolYearOffset". The Default rule tests for zero
            ' instead of HasValue because the value cannot be null.
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_SchoolYearOffset))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Example in read-only view: offset 0, or no record, hides the field;
                        ' offset -1 or 2 shows it. A real stored 0 is hidden as well.
                        If PupilID_SchoolYearOffset = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 limits the column to a single-character code. _Formatted below turns that code
    ''' into display text.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If Bootstrapper.isDesignMode Then
                Return CType("N", Global.System.String)
            Else
                ' Returns the raw code string, or Nothing when PupilID_PupilLK is not set.
                Return PupilID_PupilLK?.BeenInCare
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the stored code. A user-code formatter takes priority; otherwise a fixed
    ''' mapping from code to text is applied.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim ret As String = ""

            ' The built-in mapping runs only when UserGetFormattedValue returns False. If it
            ' returns True, whatever it placed in ret is returned unchanged.
            If (Not Me.UserGetFormattedValue(NameOf(PupilID_BeenInCare), ret)) Then
                ' Nothing is checked explicitly so that a missing record or null column gives an
                ' empty string and never reaches the Select.
                If PupilID_BeenInCare Is Nothing Then
                    ret = ""
                Else
                    ' Worked example: stored "Y" gives "Yes", "N" gives "No", "P" gives the third
                    ' text. The raw code itself is never shown.
                    Select Case PupilID_BeenInCare
                        Case "N"
                            ret = "No"
                        Case "P"
                            ret = "Prefer no to say"
                        Case "Y"
                            ret = "Yes"
                        ' Any code outside the three listed, including "", gives an empty display
                        ' string rather than the raw code.
                        Case Else
                            ret = ""
                    End Select
                End If
            End If

            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_BeenInCare), ret)) Then ret = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Controls visibility for both the raw and the formatted BeenInCare fields, since they share
    ''' the NameOf key of the value property.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_BeenInCare))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' With the VB = operator, a Nothing string equals "", so this hides the
                        ' field in read-only view both when the code is empty and when there is no
                        ' record.
                        If PupilID_BeenInCare = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column of up to 50 characters. No _Formatted getter exists, so bindings show the
    ''' stored text as is.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.isDesignMode Then
                Return CType("(TimeInCare Value)", Global.System.String)
            Else
                ' Yields Nothing when there is no pupil record; bindings receive Nothing, not "".
                Return PupilID_PupilLK?.TimeInCare
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_TimeInCare), ret)) Then ret = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility key "PupilID_TimeInCare"; in read-only view the field hides when the text is
    ''' Nothing or "".
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_TimeInCare))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Whitespace-only text is not equal to "", so such a value stays visible
                        ' in read-only view.
                        If PupilID_TimeInCare = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column. Non-nullable, so a missing record reads as False, not as empty.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(False, Global.System.Boolean)
            Else
                ' If(...,False) turns both a null column and an absent PupilID_PupilLK into False.
                Return If(PupilID_PupilLK?.YoungCarer, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_YoungCarer), ret)) Then ret = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' For this Boolean field the Default case applies no emptiness test. The field is shown in
    ''' every view mode, including read-only, so a False value is still displayed.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_YoungCarer))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    ' No condition is evaluated inside this block, so read-only view falls through
                    ' to Return True.
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID referencing the first contact. Only the stored key is exposed here, not any
    ''' resolved contact details.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                ' Reads Contact1ID straight from the loaded record, or Nothing when
                ' PupilID_PupilLK is not set.
                Return PupilID_PupilLK?.Contact1ID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim ret As String = ""

            ' Fallback label comes from the text lookup keyed "Contact1ID", with "Contact 1ID"
            ' passed as the second argument.
            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Contact1ID), ret)) Then ret = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Contact1ID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' A pupil without a first contact hides this field only in read-only view;
                        ' edit views still show it so one can be entered.
                        If Not PupilID_Contact1ID.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second-contact key. It is independent of Contact1ID; either can be null without affecting
    ''' the other.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                Return PupilID_PupilLK?.Contact2ID
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Contact2ID), ret)) Then ret = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Contact2ID))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Read-only hide rule for the second contact, the same HasValue test used
                        ' for the first.
                        If Not PupilID_Contact2ID.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for contact 1, stored as a nullable GUID key, not as text.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                ' This value and Contact1ID are read separately, so one can have a value while the
                ' other is Nothing.
                Return PupilID_PupilLK?.Contact1RelationshipType
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Contact1RelationshipType), ret)) Then ret = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Contact1RelationshipType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' In read-only view the relationship is hidden when null, even if
                        ' Contact1ID itself has a value.
                        If Not PupilID_Contact1RelationshipType.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for contact 2, read the same way as for contact 1.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                Return PupilID_PupilLK?.Contact2RelationshipType
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Contact2RelationshipType), ret)) Then ret = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Contact2RelationshipType))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Hidden in read-only view when there is no stored relationship type for
                        ' contact 2.
                        If Not PupilID_Contact2RelationshipType.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column capped at 250 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.isDesignMode Then
                Return CType("(EducationEstablishment Value)", Global.System.String)
            Else
                ' Returns the stored text unchanged, or Nothing when no pupil record is loaded.
                Return PupilID_PupilLK?.EducationEstablishment
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_EducationEstablishment), ret)) Then ret = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_EducationEstablishment))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both compare equal to "" here, so a missing establishment
                        ' hides the field in read-only view.
                        If PupilID_EducationEstablishment = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column. _Formatted below gives its display text, and HasValue drives the
    ''' read-only visibility rule.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.isDesignMode Then
                ' The design-time value is a string literal turned into a DateTime by CType, so
                ' the designer always shows a date.
                Return CType("01-Jan-2000", Global.System.DateTime)
            Else
                Return PupilID_PupilLK?.ContactShareInfoQuestionDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for the date. A user formatter takes priority; otherwise the fixed pattern
    ''' below is used, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetFormattedValue(NameOf(PupilID_ContactShareInfoQuestionDate), ret)) Then
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' The pattern gives a two-digit day, the month's abbreviated name in the
                    ' current UI culture and a two-digit year, all separated by hyphens. The time
                    ' part is dropped.
                    ret = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_ContactShareInfoQuestionDate), ret)) Then ret = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_ContactShareInfoQuestionDate))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' With no question date, the field, its label binding and the formatted
                        ' text are all hidden together in read-only view.
                        If Not PupilID_ContactShareInfoQuestionDate.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag for contact 1. A missing record reads as False, so it cannot be told apart from
    ''' a stored False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(False, Global.System.Boolean)
            Else
                ' Coalesces to False when either the record or the nullable column value is
                ' absent.
                Return If(PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Contact1ShareInfoAllowed), ret)) Then ret = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Contact1ShareInfoAllowed))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    ' No read-only condition applies to this Boolean, so the Default case always
                    ' shows the flag.
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean flag pattern for contact 2, independent of the contact 1 flag.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(False, Global.System.Boolean)
            Else
                Return If(PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_Contact2ShareInfoAllowed), ret)) Then ret = EnsembleViewModel.GetTextString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_Contact2ShareInfoAllowed))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    ' As with the contact 1 flag, read-only view adds no hide rule, so Default
                    ' always shows it.
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Short code column limited to three characters. It is exposed raw, with no _Formatted mapping
    ''' in this group.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.isDesignMode Then
                Return CType("(NationalityCode Value)", Global.System.String)
            Else
                ' Returns Nothing when PupilID_PupilLK is not set; the visibility test below
                ' treats that as empty.
                Return PupilID_PupilLK?.NationalityCode
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_NationalityCode), ret)) Then ret = EnsembleViewModel.GetTextString("NationalityCode", "Nationality Code")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_NationalityCode))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' Hides the code in read-only view when it is Nothing or "". Any non-empty
                        ' code, even one not recognised elsewhere, is shown.
                        If PupilID_NationalityCode = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable GUID key for the ethnic group, read the same way as the other GUID references in
    ''' this class.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType(System.Guid.Parse("00000000-0000-0000-0000-000000000000"), Global.System.Guid)
            Else
                Return PupilID_PupilLK?.EthnicGroup
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim ret As String = ""

            If (Not Me.UserGetLabelDsc(NameOf(PupilID_EthnicGroup), ret)) Then ret = EnsembleViewModel.GetTextString("EthnicGroup", "Ethnic Group")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_EthnicGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_EthnicGroup))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' In read-only view the group is hidden while no key is stored or no
                        ' record is loaded.
                        If Not PupilID_EthnicGroup.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Date of birth as a nullable DateTime. It shares the design-time literal and the format
    ''' pattern with the question date above.
    ''' </summary>
    <VSEditor("tblPupil", "DOB")>
    Public ReadOnly Property PupilID_DOB As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.isDesignMode Then
                Return CType("01-Jan-2000", Global.System.DateTime)
            Else
                Return PupilID_PupilLK?.DOB
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting runs only when the user hook declines. Otherwise ret holds the hook's text.
    ''' </summary>
    Public ReadOnly Property PupilID_DOB_Formatted As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetFormattedValue(NameOf(PupilID_DOB), ret)) Then
                If PupilID_DOB.HasValue Then
                    ' The same dd-MMM-yy pattern and CurrentUICulture as the question date, so
                    ' both dates display alike.
                    ret = String.Format(Global.System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_DOB)
                End If
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Label As String
        Get
            Dim ret As String = ""

            ' The text key and the fallback are both "DOB", so without a lookup entry the label
            ' shows the abbreviation.
            If (Not Me.UserGetLabelDsc(NameOf(PupilID_DOB), ret)) Then ret = EnsembleViewModel.GetTextString("DOB", "DOB")
            Return ret
        End Get
    End Property
    Public ReadOnly Property PupilID_DOB_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(PupilID_DOB))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.ReadOnly Then
                        ' A pupil without a stored date of birth has it hidden in read-only view,
                        ' but it stays editable elsewhere.
                        If Not PupilID_DOB.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character code limited by MaxLength 1. Only the value getter for this column appears
    ''' in this part of the class.
    ''' </summary>
    <VSEditor("tblPupil", "Gender", MaxLength:=1)>
    Public ReadOnly Property PupilID_Gender As String
        Get
            If Bootstrapper.isDesignMode Then
                ' The designer gets a fixed one-letter code, within the one-character limit set by
                ' the attribute.
                Return CType("F", Global.System.String)
            Else
                ' Returns the raw stored code, or Nothing when no pupil record is loaded.
                Return PupilID_PupilLK?.Gender
            End If
        End Get
    End Property

End Class
