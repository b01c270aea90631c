' Exposes pupil fields on an invoice-line view model as read-only PupilID_ properties, each with a
' label and usually a visibility flag, so a screen can show the pupil behind the line. Every value
' getter has the same path: in design mode it returns a fixed sample value, otherwise it reads
' PupilID_PupilLK once and copies one field from that LKPupilViewModel, or returns Nothing when
' there is no lookup. Label getters ask UserGetLabelDsc for an override before falling back to
' XperiosLanguage. Visible getters ask UserCodeCheckVisibility first and only consult ViewMode and
' the current value when it reports Notspecified. No member stores state or has a setter, so every
' get re-reads the lookup.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.XperiosClientProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region "edit ins - Pupil Disability 4"

    ''' <summary>
    ''' The key passed to UserGetLabelDsc is the prefixed view-model name, while the language lookup
    ''' uses the bare column key "Disability4" with the English text as its default. So a user
    ''' override keyed on "PupilID_Disability4" beats any translation of "Disability4".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            ' Starting vRet at "" means that if UserGetLabelDsc returns True but leaves the
            ' argument unchanged, the label comes out empty rather than Nothing.
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Disability4", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility has two layers. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright, and only Notspecified falls through to the view-mode rule. Any enum value not
    ''' listed hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Browse looks at the value; every other view mode shows the field, so an
                    ' empty value stays editable wherever data can be entered.
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' An unset Guid hides the row on read-only screens. For example, in
                            ' Browse with no pupil lookup, PupilID_Disability4 is Nothing,
                            ' HasValue is False, and the property returns False.
                            If Me.PupilID_Disability4.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Reached for any CheckVisibilityEnum member other than the three handled above,
                ' so an unexpected value hides the field rather than showing it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Disability 5"
    ''' <summary>
    ''' The property is read-only and stores nothing of its own; each get re-reads the pupil lookup,
    ''' so it reflects whichever LKPupilViewModel PupilID_PupilLK returns at that moment.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Nullable(Of Guid)
        Get
            ' The design-mode check comes before the lookup is touched, so a designer never needs
            ' a live pupil. The fixed Guid it returns has HasValue True, which lets the Browse
            ' visibility check show the field.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            ' PupilID_PupilLK is read once into LK, so the null test and the field read below both
            ' use the same object.
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' From a Nullable(Of Guid) getter, Return Nothing yields a value with HasValue
                ' False, which Disability5_Visible treats as empty.
                Return Nothing
            End If

            vRet = LK.Disability5
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' An override found under "PupilID_Disability5" is returned as is. Otherwise the translation
    ''' of "Disability5" is used, falling back to "Disability 5".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Disability5", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other Guid fields. Explicit Hide or Show decides, and under Notspecified
    ''' the field is hidden only in Browse when no Disability5 value is set.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' This re-runs the PupilID_Disability5 getter and hence the lookup, so
                            ' a missing pupil and an unset disability both give False here.
                            If Me.PupilID_Disability5.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Disability 6"
    ''' <summary>
    ''' Read-only mirror of the lookup's Disability6 field.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Nullable(Of Guid)
        Get
            ' In design mode the getter returns a non-null Guid without reading the lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            ' Without a pupil lookup the result is a null Nullable(Of Guid), not an exception, so
            ' callers must check HasValue.
            If LK Is Nothing = True Then
                Return Nothing
            End If

            vRet = LK.Disability6
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The language key "Disability6" is shared with any other view that asks for it, while the
    ''' override key carries the PupilID_ prefix of this view model.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Disability6", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Disability6 follows the usual two layers: a user rule first, then the
    ''' Browse-only emptiness check.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Example: in Browse with a lookup whose Disability6 is Nothing, this
                            ' is True, so the property returns False. In Edit it returns True
                            ' whatever the value.
                            If Me.PupilID_Disability6.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Disability 7"
    ''' <summary>
    ''' Read-only mirror of the lookup's Disability7 field, with no setter, so edits to it cannot be
    ''' made through this view model.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Nullable(Of Guid)
        Get
            ' Design-mode values are fixed and never depend on PupilID_PupilLK, so the designer
            ' does not need data.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            ' This guard is what keeps the field read below from failing when no pupil is attached
            ' to the line.
            If LK Is Nothing = True Then
                Return Nothing
            End If

            vRet = LK.Disability7
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The fallback text "Disability 7" is used only when the language lookup itself supplies it as
    ''' the default.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Disability7", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' A Show from UserCodeCheckVisibility makes the field visible even in Browse with no value. A
    ''' Hide makes it invisible even in Edit.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Emptiness here means the Nullable(Of Guid) has no value, so any Guid
                            ' that is present counts as filled.
                            If Me.PupilID_Disability7.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Disability 8"
    ''' <summary>
    ''' Read-only mirror of the lookup's Disability8 field.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Nullable(Of Guid)
        Get
            ' The design-mode branch returns before the lookup is read, so LK is never evaluated
            ' in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            ' A missing lookup makes the whole property Nothing, which is indistinguishable from a
            ' pupil with no Disability8.
            If LK Is Nothing = True Then
                Return Nothing
            End If

            vRet = LK.Disability8
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label resolves in two steps: a user override under "PupilID_Disability8", then the
    ''' language string "Disability8".
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Disability8", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Disability8 is computed on each read, so it changes as soon as ViewMode or
    ''' the underlying lookup changes.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' This is True both when the lookup is missing and when the pupil has
                            ' no Disability8, and either case hides the field in Browse.
                            If Me.PupilID_Disability8.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil SchoolYearOffset"
    ''' <summary>
    ''' An Integer, not a Nullable, so this property cannot report "no value" separately from 0.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns 1, a non-zero value, so the Browse rule below shows the
                ' field in the designer.
                Return 1
            End If

            Dim vRet As Integer
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' In an Integer getter, Return Nothing yields 0, so a missing pupil lookup and a
                ' stored offset of 0 look the same to callers.
                Return Nothing
            End If

            vRet = LK.SchoolYearOffset
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "SchoolYearOffset" with "School Year Offset" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_SchoolYearOffset", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Nullable fields, emptiness for this Integer is judged by comparing it to zero.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Because 0 stands for both a missing pupil and a real zero offset,
                            ' Browse hides the field in either case. A lookup with offset 0 gives
                            ' False, while offsets such as 1 or -1 give True.
                            If Me.PupilID_SchoolYearOffset = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil BeenInCare"
    ''' <summary>
    ''' MaxLength 1 matches the single-character codes N, P and Y that PupilID_BeenInCare_Formatted
    ''' decodes.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns "N", so design surfaces show the code that _Formatted turns
                ' into "No".
                Return "N"
            End If

            Dim vRet As String
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' A Nothing string is returned when there is no lookup, and the Formatted and
                ' Visible properties below each handle that case.
                Return Nothing
            End If

            vRet = LK.BeenInCare
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue is asked first, keyed on "PupilID_BeenInCare", and its text wins when
    ''' it returns True. Otherwise the code is mapped to fixed English texts that do not go through
    ''' XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim formatVal As String = ""
            If UserGetFormattedValue("PupilID_BeenInCare", formatVal) = False Then
                ' Nothing and unrecognised codes both end as "". For example, "X" falls to Case
                ' Else, and a missing lookup returns here.
                If PupilID_BeenInCare Is Nothing = True Then
                    Return ""
                End If
                ' Matching is exact and case-sensitive under VB's default text comparison, so only
                ' the upper-case letters N, P and Y produce text.
                Select Case Me.PupilID_BeenInCare
                    Case "N"
                        Return "No"
                    Case "P"
                        Return "Prefer not to say"
                    Case "Y"
                        Return "Yes"
                    Case Else
                        Return ""
                End Select
            Else
                ' The override's text is returned even when it is empty, so a True result always
                ' replaces the built-in mapping.
                Return formatVal
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "BeenInCare" with "Been In Care" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_BeenInCare", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' This controls the whole BeenInCare field; each option's visibility is set separately by the
    ''' three properties that follow.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' VB's = treats Nothing and "" as equal, so a missing pupil lookup
                            ' also hides the field in Browse, just like an empty code.
                            If Me.PupilID_BeenInCare = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Return visible state of the N option. Note that the item may be hidden if not set / selectable.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get
            ' Each option has its own key, "PupilID_BeenInCare_No", so a rule can hide one choice
            ' without hiding the field. Under Notspecified the option shows regardless of view
            ' mode or the current value.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Return visible state of the P option. Note that the item may be hidden if not set / selectable.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get
            ' The key string is used exactly as written, so a visibility rule must use this
            ' spelling to reach the P option.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Return visible state of the Y option. Note that the item may be hidden if not set / selectable.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get
            ' Like the other two options, only an explicit Hide or an unlisted enum value removes
            ' the Y choice. Notspecified and Show both keep it.
            Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil TimeInCare"
    ''' <summary>
    ''' MaxLength 50 is carried on the attribute; the getter itself does not trim or check the
    ''' length of what the lookup returns.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a literal text, so the designer shows a non-empty value and
                ' the Browse check keeps the field visible.
                Return "(TimeInCare Value)"
            End If

            Dim vRet As String
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Nothing is returned without a lookup. In Browse, TimeInCare_Visible compares it
                ' with "" and hides the field.
                Return Nothing
            End If

            vRet = LK.TimeInCare
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "TimeInCare" with "Time In Care" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_TimeInCare", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' A user rule decides first. Under Notspecified, Browse shows TimeInCare only when the text is
    ''' non-empty.
    ''' </summary>
    Public ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Whitespace counts as content. A value of " " is not equal to "", so
                            ' it keeps the field visible in Browse.
                            If Me.PupilID_TimeInCare = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil YoungCarer"
    ''' <summary>
    ''' A plain Boolean, so there is no way to tell "not a young carer" apart from "unknown".
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode the value is simply False.
                Return False
            End If

            Dim vRet As Boolean
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' In a Boolean getter, Return Nothing yields False, so a line with no pupil lookup
                ' reads as not a young carer.
                Return Nothing
            End If

            vRet = LK.YoungCarer
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "YoungCarer" with "Young Carer" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_YoungCarer", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified both branches of the inner Select return True. The flag therefore shows
    ''' in every view mode even when False, and only a user rule can hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '#-- autogen - always show - could be checked to see if it has a value
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse, XperiosViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Contact1ID"
    ''' <summary>
    ''' Read-only mirror of the lookup's Contact1ID Guid. The contact record it refers to is not
    ''' loaded here.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Nullable(Of Guid)
        Get
            ' Design mode returns a non-null Guid, so HasValue is True and the field shows in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' A missing lookup gives a null Contact1ID, and in Browse the Visible property
                ' hides the field.
                Return Nothing
            End If

            vRet = LK.Contact1ID
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "Contact1ID" with "Contact 1 ID" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Contact1ID", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Same two-layer rule as the other Guid fields, keyed on "PupilID_Contact1ID".
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' The check is on the Guid's presence only; a Guid that points to a
                            ' deleted or unknown contact still counts as set.
                            If Me.PupilID_Contact1ID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Contact2ID"
    ''' <summary>
    ''' Read-only mirror of the lookup's Contact2ID, independent of Contact1ID, so either can be set
    ''' without the other.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Nullable(Of Guid)
        Get
            ' The design-mode Guid is fixed, so in the designer both contact IDs return the same
            ' value.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Without a lookup, Contact2ID is a null Nullable(Of Guid).
                Return Nothing
            End If

            vRet = LK.Contact2ID
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "Contact2ID" with "Contact 2 ID" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Contact2ID", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' The user rule is keyed on "PupilID_Contact2ID", so it is separate from the rule for the
    ''' first contact.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' In Browse, an unset second contact hides only its own field; the
                            ' first contact's field is judged separately.
                            If Me.PupilID_Contact2ID.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Contact1RelationshipType"
    ''' <summary>
    ''' Read-only mirror of the lookup's Contact1RelationshipType, held as a Guid rather than text.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Nullable(Of Guid)
        Get
            ' In design mode the getter returns a non-null Guid.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' A missing lookup gives a null relationship type, hidden in Browse by the Visible
                ' property below.
                Return Nothing
            End If

            vRet = LK.Contact1RelationshipType
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "Contact1RelationshipType" with "Contact 1 Relationship Type" as
    ''' the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Contact1RelationshipType", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Contact1RelationshipType does not depend on whether Contact1ID is set; each
    ''' field checks only its own value.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Example: a pupil with Contact1ID set but no relationship type shows
                            ' the ID and hides this field in Browse.
                            If Me.PupilID_Contact1RelationshipType.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Contact2RelationshipType"
    ''' <summary>
    ''' Read-only mirror of the lookup's Contact2RelationshipType Guid.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Nullable(Of Guid)
        Get
            ' In design mode the getter returns a non-null Guid without reading the lookup.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Without a lookup the relationship type is Nothing, so HasValue is False.
                Return Nothing
            End If

            vRet = LK.Contact2RelationshipType
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "Contact2RelationshipType" with "Contact 2 Relationship Type" as
    ''' the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Contact2RelationshipType", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Same two-layer visibility rule, keyed on "PupilID_Contact2RelationshipType".
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' This re-runs the getter, so in Browse a missing lookup and an unset
                            ' relationship type both hide the field.
                            If Me.PupilID_Contact2RelationshipType.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil EducationEstablishment"
    ''' <summary>
    ''' MaxLength 250 is carried on the attribute; the value passes through unchanged.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a non-empty literal, so the field stays visible in the
                ' designer.
                Return "(EducationEstablishment Value)"
            End If

            Dim vRet As String
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Nothing here compares equal to "" in the Browse check, so the field hides when
                ' there is no pupil.
                Return Nothing
            End If

            vRet = LK.EducationEstablishment
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "EducationEstablishment" with "Education Establishment" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_EducationEstablishment", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility for EducationEstablishment follows the same user-rule-then-view-mode order as the
    ''' other text fields.
    ''' </summary>
    Public ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Example: in Browse, an empty or missing establishment gives False;
                            ' in Edit the field shows even when empty.
                            If Me.PupilID_EducationEstablishment = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil ContactShareInfoQuestionDate"
    ''' <summary>
    ''' Nullable(Of DateTime), so an unanswered question date can be told apart from any real date.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode CDate parses a fixed literal into a date, so HasValue is True
                ' there.
                Return CDate("01-Jan-2000")
            End If

            Dim vRet As Nullable(Of DateTime)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Without a lookup the date is Nothing, and both _Formatted and _Visible treat
                ' that as empty.
                Return Nothing
            End If

            vRet = LK.ContactShareInfoQuestionDate
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue is asked first. Otherwise the date is formatted here using the current
    ''' thread's UI culture.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim formatVal As String = ""
            If UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", formatVal) = False Then
                If PupilID_ContactShareInfoQuestionDate.HasValue = False Then
                    ' This returns formatVal rather than a literal "". The result is whatever
                    ' formatVal holds after UserGetFormattedValue returned False, which is ""
                    ' unless that call changed it.
                    Return formatVal
                End If
                ' The pattern dd-MMM-yy gives a two-digit day, the UI culture's abbreviated month
                ' name and a two-digit year, joined by hyphens. The time part is dropped.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
            Else
                Return formatVal
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "ContactShareInfoQuestionDate" with "Contact Share Info Question
    ''' Date" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility is keyed on "PupilID_ContactShareInfoQuestionDate" and checks the raw date, not
    ''' the formatted text.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Because the raw date is tested, a user-formatted value that is empty
                            ' does not hide the field while a date is set.
                            If Me.PupilID_ContactShareInfoQuestionDate.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Contact1ShareInfoAllowed"
    ''' <summary>
    ''' A plain Boolean, so a missing pupil and "not allowed" both read as False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode the value is simply False.
                Return False
            End If

            Dim vRet As Boolean
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' In a Boolean getter, Return Nothing gives False, so a line with no pupil reports
                ' sharing as not allowed for the first contact.
                Return Nothing
            End If

            vRet = LK.Contact1ShareInfoAllowed
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "Contact1ShareInfoAllowed" with "Contact 1 Share Info Allowed"
    ''' as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' As with YoungCarer, Notspecified shows the flag in every view mode, and only a user rule can
    ''' hide it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '#-- autogen - always show - could be checked to see if it has a value
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse, XperiosViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil Contact2ShareInfoAllowed"
    ''' <summary>
    ''' Mirror of the lookup's Contact2ShareInfoAllowed flag, separate from the first contact's
    ''' flag.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode the value is simply False.
                Return False
            End If

            Dim vRet As Boolean
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Without a lookup this returns False, since Nothing converts to the Boolean
                ' default.
                Return Nothing
            End If

            vRet = LK.Contact2ShareInfoAllowed
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "Contact2ShareInfoAllowed" with "Contact 2 Share Info Allowed"
    ''' as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the inner Select returns True on every branch, so the flag is always
    ''' visible unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '#-- autogen - always show - could be checked to see if it has a value
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse, XperiosViewModeEnum.Edit
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil NationalityCode"
    ''' <summary>
    ''' MaxLength 3 is carried on the attribute; the getter passes the lookup's code through without
    ''' checking its length or case.
    ''' </summary>
    <VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
    Public ReadOnly Property PupilID_NationalityCode As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a literal longer than three characters, so design surfaces
                ' are not held to the MaxLength.
                Return "(NationalityCode Value)"
            End If

            Dim vRet As String
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Nothing here compares equal to "" in the Browse check below.
                Return Nothing
            End If

            vRet = LK.NationalityCode
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "NationalityCode" with "Nationality Code" as the default text.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_NationalityCode", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
            End If
            Return vRet
        End Get
    End Property

    ''' <summary>
    ''' Visibility for NationalityCode uses the same user-rule-then-Browse-emptiness order as the
    ''' other text fields.
    ''' </summary>
    Public ReadOnly Property PupilID_NationalityCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_NationalityCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case XperiosViewModeEnum.Browse
                            ' Example: a code such as "ABC" shows the field in Browse, while an
                            ' empty or missing code hides it.
                            If Me.PupilID_NationalityCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "edit ins - Pupil EthnicGroup"
    ''' <summary>
    ''' Read-only mirror of the lookup's EthnicGroup, stored as a Guid.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicGroup")>
    Public ReadOnly Property PupilID_EthnicGroup As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode the getter returns a non-null Guid.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim vRet As Nullable(Of Guid)
            Dim LK As LKPupilViewModel = PupilID_PupilLK
            If LK Is Nothing = True Then
                ' Without a pupil lookup, EthnicGroup is a null Nullable(Of Guid).
                Return Nothing
            End If

            vRet = LK.EthnicGroup
            Return vRet

        End Get
    End Property

    ''' <summary>
    ''' The label uses language key "EthnicGroup" with "Ethnic Group" as the default text, unless a
    ''' user override keyed on "PupilID_EthnicGroup" supplies one.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicGroup_Label As String
        Get
            Dim vRet As String = ""
            If UserGetLabelDsc("PupilID_EthnicGroup", vRet) = False Then
                vRet = XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return vRet
        End Get
    End Property

#End Region

End Class
