' Exposes fields of the pupil record linked to an application line as read-only bindable
' properties, each paired with a label and a visibility flag, plus display text for the in-care
' code and the share-info date. Every value getter reads through PupilID_PupilLK with
' null-conditional access, so a missing pupil gives Nothing, zero or False rather than an
' exception. In design mode the getters return fixed sample values and do not touch the record.
' Label getters try a user-code override first and then fall back to
' EnsembleViewModel.GetTextString. Visibility getters ask UserCodeCheckVisibility first and, only
' when it answers UseDefault, hide empty values in DisplayView.
Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.Models.TortenixEditorModel
Imports Zendevio.ViewModels
Imports System
Imports Microsoft.VisualBasic
Imports System.Threading

Imports System.Data.SqlClient
Imports Zendevio.Models.TortenixModel
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel
#Region "Properties"

    ''' <summary>
    ''' The attribute ties the property to column Disability1 of tblPupil. There is no setter, so a
    ''' binding can only read this value and never writes it back to the pupil record.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' The design-mode branch lets a designer render the field without loading data.
            ' Because the returned Guid? always has a value, the DisplayView check in
            ' PupilID_Disability1_Visible never hides the field at design time.
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' If PupilID_PupilLK is Nothing, the ?. operator yields Nothing for the whole
                ' expression. The Guid? type keeps that Nothing instead of turning it into a
                ' default Guid, and the visibility getter tests for it with HasValue.
                Return Me.PupilID_PupilLK?.Disability1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            ' strOut must start initialised because it is passed ByRef; when no override applies,
            ' it is replaced before being returned.
            Dim strOut As String = ""
            ' UserGetLabelDsc returns True when user code has written a label into strOut through
            ' the ByRef argument. In that case the text is returned as written, even if it is
            ' empty. On False the default lookup below overwrites strOut.
            If (Not UserGetLabelDsc("PupilID_Disability1", strOut)) Then
                ' The first argument is the lookup key, which is the bare column name without the
                ' PupilID_ prefix; the second is the English text used as the fallback.
                strOut = EnsembleViewModel.GetTextString("Disability1", "Disability 1")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            ' bltShow is assigned only in the UseDefault branch. Every other branch returns at
            ' once, so it is always True when it is read at the end.
            Dim bltShow As Boolean

            ' Resolves visibility in priority order. An explicit Hide or Show from user code wins
            ' outright. UseDefault falls through to the empty-value rule below. Any other enum
            ' value hides the field.
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            ' Empty values are suppressed only in read-only display. For example, with UseDefault,
            ' ViewMode = DisplayView and no Disability1, the getter returns False. In any other
            ' view mode the same empty field returns True, so an input is still offered.
            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                If Not PupilID_Disability1.HasValue Then
                    Return False
                End If
            End If
            ' Reaching this line means UseDefault applied and either the view is not DisplayView
            ' or a value exists.
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' The Disability2 group follows the same value, label and visibility pattern as Disability1,
    ''' with its own column name as the override and lookup key.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional read returns Nothing both when no pupil is linked and when
                ' the pupil has no Disability2, and the visibility rule treats both cases the same
                ' way.
                Return Me.PupilID_PupilLK?.Disability2
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim strOut As String = ""
            ' The override key carries the PupilID_ prefix while the text key passed to
            ' GetTextString does not, so the two lookups use different names for the same field.
            If (Not UserGetLabelDsc("PupilID_Disability2", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Disability2", "Disability 2")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' Reading PupilID_Disability2 here runs its getter again, including the
                ' design-mode check and the pupil lookup, rather than using a cached value.
                If Not PupilID_Disability2.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Disability3 is read from tblPupil in the same way as the other disability columns, as a
    ''' nullable Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Disability3
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Disability3", strOut)) Then
                ' The default text differs from the key only by a space before the digit, so this
                ' label still has readable text when no translation is supplied.
                strOut = EnsembleViewModel.GetTextString("Disability3", "Disability 3")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' In DisplayView a pupil with no Disability3 hides the row, unless user code has
                ' already returned Show above.
                If Not PupilID_Disability3.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Disability4 repeats the pattern. A change to how disabilities are displayed has to be made
    ''' in each of the eight groups, because they share no helper.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The value is Nothing for both a missing pupil and an unset column, so callers
                ' cannot tell those cases apart.
                Return Me.PupilID_PupilLK?.Disability4
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Disability4", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Disability4", "Disability 4")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Dim bltShow As Boolean

            ' User code is asked with the prefixed property name, so an override must use
            ' "PupilID_Disability4" and not the column name alone.
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                If Not PupilID_Disability4.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Disability5 is exposed with the same read-only, nullable-Guid contract as the other
    ''' disability fields.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Disability5
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Disability5", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Disability5", "Disability 5")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            ' The display-mode emptiness test is applied only after user code answered UseDefault.
            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                If Not PupilID_Disability5.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Disability6 follows the identical getter, label and visibility structure.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Disability6
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Disability6", strOut)) Then
                ' When the text lookup has no entry for "Disability6", the fallback "Disability 6"
                ' is what the user sees.
                strOut = EnsembleViewModel.GetTextString("Disability6", "Disability 6")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' HasValue is False when no pupil is loaded, so in DisplayView an application line
                ' without a pupil hides all of these pupil-derived fields.
                If Not PupilID_Disability6.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Disability7 works like the other disability fields and is bound to the tblPupil column of
    ''' the same name.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Disability7
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Disability7", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Disability7", "Disability 7")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Dim bltShow As Boolean

            ' Case Else returns False, so a visibility answer outside Hide, Show and UseDefault
            ' hides the field and does not fall through to the default rule.
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                If Not PupilID_Disability7.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Disability8 is the last of the eight disability columns exposed here, with the same contract
    ''' as the others.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Disability8 has no formatted companion property, so any display of it beyond the
                ' raw Guid is handled elsewhere in the view.
                Return Me.PupilID_PupilLK?.Disability8
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Disability8", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Disability8", "Disability 8")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                If Not PupilID_Disability8.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' SchoolYearOffset is exposed as a non-nullable Integer, so missing data must be turned into a
    ''' number rather than Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If (Bootstrapper.isDesignMode) Then
                ' The design-time value is non-zero, so the DisplayView check below keeps the
                ' field visible in the designer.
                Return 1
            Else
                ' If(x, 0) turns the Nothing produced by a missing pupil, or by an unset nullable
                ' column, into 0. For example, when PupilID_PupilLK is Nothing the property
                ' returns 0 instead of failing to convert Nothing to Integer.
                Return If(Me.PupilID_PupilLK?.SchoolYearOffset, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_SchoolYearOffset", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' Zero stands for "empty" in display mode. A stored offset of 0 and a missing
                ' pupil both yield 0, so both hide the field in DisplayView, while a non-zero
                ' offset such as -1 or 2 shows it.
                If PupilID_SchoolYearOffset = 0 Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-character codes decoded in PupilID_BeenInCare_Formatted.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "N"
            Else
                ' The raw code is returned unchanged and may be Nothing when no pupil is linked;
                ' readable text comes only from the _Formatted property.
                Return Me.PupilID_PupilLK?.BeenInCare
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim strOut As String = ""
            ' UserGetFormattedValue works like the label hook. It returns True after writing its
            ' own text into strOut, and then the code mapping below is skipped entirely.
            If (Not UserGetFormattedValue("PupilID_BeenInCare", strOut)) Then
                ' A missing value gives empty text before the code mapping is attempted.
                If PupilID_BeenInCare Is Nothing Then
                    strOut = ""
                Else
                    ' Maps stored codes to display text: "N" gives "No", "P" gives its
                    ' prefer-not-to-say text, and "Y" gives "Yes". Any other code, including an
                    ' empty string, produces empty text rather than showing the raw code.
                    Select Case PupilID_BeenInCare
                        Case "N"
                            strOut = "No"
                        Case "P"
                            strOut = "Prefer no to say"
                        Case "Y"
                            strOut = "Yes"
                        Case Else
                            strOut = ""
                    End Select
                End If
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_BeenInCare", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' VB string equality treats Nothing as equal to "", so this single test hides the
                ' field in DisplayView both when the code is empty and when no pupil is linked.
                If PupilID_BeenInCare = "" Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' TimeInCare is free text of up to 50 characters; it has no code mapping and no formatted
    ''' property.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(TimeInCare Value)"
            Else
                ' The value may be Nothing when there is no pupil; bindings receive that directly,
                ' since the getter does not substitute an empty string.
                Return Me.PupilID_PupilLK?.TimeInCare
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_TimeInCare", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("TimeInCare", "Time In Care")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' As with BeenInCare, the comparison with "" also catches Nothing, so missing and
                ' blank text are both hidden in DisplayView.
                If PupilID_TimeInCare = "" Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' YoungCarer is a plain Boolean, so the tri-state result of the null-conditional read has to
    ''' be collapsed.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If (Bootstrapper.isDesignMode) Then
                Return False
            Else
                ' If(..., False) reports a missing pupil or an unset flag as False. Consumers
                ' therefore see "not a young carer" rather than "unknown".
                Return If(Me.PupilID_PupilLK?.YoungCarer, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_YoungCarer", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("YoungCarer", "Young Carer")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            ' The DisplayView branch returns the same value as the line after it. Because a
            ' Boolean is never empty, the field stays visible whenever the default applies, and
            ' False is shown instead of being hidden.
            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                Return bltShow
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Contact1ID holds the first contact's identifier as a nullable Guid; this getter does not
    ''' resolve it to a contact record.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Contact1ID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Contact1ID", strOut)) Then
                ' The fallback text is built from the column name by inserting spaces, which is
                ' why it reads "Contact 1ID".
                strOut = EnsembleViewModel.GetTextString("Contact1ID", "Contact 1ID")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' In DisplayView a pupil with no first contact hides this field; with UseDefault
                ' in any other view mode it is always shown.
                If Not PupilID_Contact1ID.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Contact2ID mirrors Contact1ID for the second contact, with the same nullable handling.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Contact2ID
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Contact2ID", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Contact2ID", "Contact 2ID")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' The HasValue test on the second contact's Guid follows the same empty rule as
                ' the first contact.
                If Not PupilID_Contact2ID.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Contact1RelationshipType is read as a nullable Guid, and this getter returns it without
    ''' turning it into readable text.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Contact1RelationshipType
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Contact1RelationshipType", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Contact1RelationshipType", "Contact 1Relationship Type")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' A missing relationship type hides the field only in DisplayView, independently
                ' of whether Contact1ID itself has a value.
                If Not PupilID_Contact1RelationshipType.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Contact2RelationshipType pairs with Contact2ID in the same way that the first relationship
    ''' type pairs with Contact1ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.PupilID_PupilLK?.Contact2RelationshipType
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Contact2RelationshipType", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Contact2RelationshipType", "Contact 2Relationship Type")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' Each contact field decides its visibility on its own, so in DisplayView a
                ' relationship type can show while its contact ID is hidden, or the other way
                ' round.
                If Not PupilID_Contact2RelationshipType.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' EducationEstablishment is free text of up to 250 characters, passed through unchanged from
    ''' the pupil record.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(EducationEstablishment Value)"
            Else
                Return Me.PupilID_PupilLK?.EducationEstablishment
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_EducationEstablishment", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("EducationEstablishment", "Education Establishment")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' The comparison with "" also matches Nothing, so in DisplayView the row is hidden
                ' when the pupil has no establishment text or no pupil is loaded.
                If PupilID_EducationEstablishment = "" Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' ContactShareInfoQuestionDate is a nullable Date, so "never asked" is kept as Nothing rather
    ''' than a minimum date.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If (Bootstrapper.isDesignMode) Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.PupilID_PupilLK?.ContactShareInfoQuestionDate
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim strOut As String = ""
            ' A user-code formatter takes precedence; when it declines and the date is empty,
            ' strOut stays "" and the result is empty text.
            If (Not UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", strOut)) Then
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' Formats as a two-digit day, the abbreviated month name and a two-digit year,
                    ' joined by hyphens. The month abbreviation comes from the thread's current UI
                    ' culture, not its formatting culture, so it follows the user's display
                    ' language.
                    strOut = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' HasValue is False for a missing date and for a missing pupil, and either one
                ' hides the date in DisplayView.
                If Not PupilID_ContactShareInfoQuestionDate.HasValue Then
                    Return False
                End If
            End If
            Return bltShow
        End Get
    End Property

    ''' <summary>
    ''' Contact1ShareInfoAllowed is collapsed to a plain Boolean like YoungCarer, so an unset flag
    ''' reads as not allowed.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If (Bootstrapper.isDesignMode) Then
                Return False
            Else
                ' When no pupil is linked, If(..., False) returns False instead of propagating
                ' Nothing into a non-nullable Boolean.
                Return If(Me.PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim strOut As String = ""
            If (Not UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", strOut)) Then
                strOut = EnsembleViewModel.GetTextString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
            End If
            Return strOut
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Dim bltShow As Boolean

            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    bltShow = True
                Case Else
                    Return False
            End Select

            If ViewMode = TortenixCoreEnums.ViewModeEnum.DisplayView Then
                ' As with YoungCarer, display mode adds no emptiness test for this Boolean; only
                ' user code returning Hide or an unknown answer can hide it.
                Return bltShow
            End If
            Return bltShow
        End Get
    End Property

#End Region
End Class
