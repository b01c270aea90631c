' Exposes read-only display properties for the pupil held in PupilID_PupilLK, as part of
' PurchaseViewModel. Each tblPupil column gets a value property, a Label, usually a Visible flag,
' and sometimes a Formatted string. Value getters read through to PupilID_PupilLK, give Nothing, 0
' or False when that lookup is Nothing, and return fixed sample values when
' Bootstrapper.IsDesignMode is set. Label and Formatted getters first ask UserGetLabelDsc or
' UserGetFormattedValue for an override and only then build their own text. Visible getters obey
' UserCodeCheckVisibility and apply their own rule only when it answers Notspecified, so every
' read is recomputed from PupilID_PupilLK and the current ViewMode.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Imports Tortenix.Xperios.ViewModels.PurchaseViewModel
Imports System.ComponentModel

Partial Public Class PurchaseViewModel


#Region "Pupil Fields"

    ''' <summary>
    ''' Decides whether the disability note is shown. A Hide or Show answer from
    ''' UserCodeCheckVisibility is final. For Notspecified, the note is hidden only while ViewMode
    ''' is 0 and the note equals "". In Visual Basic string comparison that also holds when the note
    ''' is Nothing, so a missing pupil hides it too.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get

            ' The key is built with NameOf from the value property, so renaming that property also
            ' changes the key the user code receives.
            Select Case UserCodeCheckVisibility(NameOf(PupilID_DisabilityNote))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty-value rule applies only when ViewMode is 0. In any other mode the
                    ' field stays visible even when blank.
                    If Me.ViewMode = 0 Then

                        If PupilID_DisabilityNote = "" Then
                            Return False
                        End If

                        Return True

                    End If
                    ' Reached whenever ViewMode is not 0, whatever the note contains.
                    Return True
                ' Any enum value other than the three named ones hides the field instead of
                ' showing it.
                Case Else
                    Return False

            End Select
        End Get
    End Property


#Region "Disabilities"

    ''' <summary>
    ''' Reads Disability1 from PupilID_PupilLK; the VSEditor attribute names the tblPupil table and
    ''' its Disability1 column. A missing pupil yields Nothing instead of an exception, and the
    ''' Visible rule below then treats the field as empty.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            ' In design mode a fixed parsed Guid is returned without touching PupilID_PupilLK, so
            ' the property has a value to bind even with no pupil loaded.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' If() short-circuits, so Disability1 is read only when the lookup object exists.
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability1)
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption. UserGetLabelDsc fills result by reference and returns True when it
    ''' supplies one. Otherwise the language string keyed Disability1 is used, with "Disability 1"
    ''' as its fallback text. The override is keyed by the full property name, while the language
    ''' key drops the PupilID_ prefix.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim result As String = ""
            ' When the override answers False, result is overwritten by the language lookup, so
            ' anything the override left in result is discarded.
            If Not UserGetLabelDsc(NameOf(PupilID_Disability1), result) Then result = XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same three-way rule as the note, but here empty means the Guid? has no value.
    ''' With ViewMode 0 and no pupil loaded the field is hidden; in design mode the fixed Guid keeps
    ''' it visible.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        ' Is Nothing on a Guid? tests for a missing value only, so any Guid that
                        ' is present counts as filled, whatever its value.
                        If PupilID_Disability1 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second of the eight parallel disability slots. Its getter, label and visibility match
    ''' Disability1 step for step, differing only in the column name and the keys.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability2)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability2), result) Then result = XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden only for Notspecified with ViewMode 0 and no Disability2 value; Show and Hide from
    ''' user code override that.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Disability2 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third disability slot, read from PupilID_PupilLK.Disability3 with the same Nothing and
    ''' design-mode handling as the first slot.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability3)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability3), result) Then result = XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Disability3, following the same rule as the earlier slots.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability3))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Disability3 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fourth disability slot. Adding or removing a slot means copying or deleting the whole value,
    ''' Label and Visible trio, because nothing iterates over them.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability4)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability4), result) Then result = XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For example, with Notspecified, ViewMode 0 and a Disability4 value present, this returns
    ''' True; with the value missing it returns False.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability4))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Disability4 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Fifth disability slot, same pattern; its language key is Disability5 with "Disability 5" as
    ''' the fallback text.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability5)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability5), result) Then result = XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability5))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Disability5 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Sixth disability slot, mapped to the tblPupil column Disability6.
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability6)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability6), result) Then result = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability6))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Disability6 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Seventh disability slot, mapped to the tblPupil column Disability7.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability7)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability7), result) Then result = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability7))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Disability7 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Eighth and last disability slot, mapped to the tblPupil column Disability8.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Disability8)
        End Get
    End Property

    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Disability8), result) Then result = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last slot; the same Hide, Show and Notspecified handling as the other
    ''' seven.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Disability8))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Disability8 Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' An Integer rather than a nullable type, so a missing pupil gives 0 and design mode gives 1.
    ''' A stored 0 therefore cannot be told apart from no pupil at all.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(PupilID_PupilLK Is Nothing, 0, PupilID_PupilLK.SchoolYearOffset)
        End Get
    End Property

    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_SchoolYearOffset), result) Then result = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Zero counts as empty here. With Notspecified and ViewMode 0, an offset of 2 shows the field,
    ''' while an offset of 0, or no pupil, hides it. In other modes both are visible, and the
    ''' design-time value of 1 is always visible.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_SchoolYearOffset))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        ' A numeric test stands in for the "" or Is Nothing checks used by the
                        ' string and Guid fields.
                        If PupilID_SchoolYearOffset = 0 Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' A one-character code, per the VSEditor MaxLength of 1. Design mode returns N, which the
    ''' Formatted property renders as No.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            If Bootstrapper.IsDesignMode Then Return "N"
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.BeenInCare)
        End Get
    End Property

    ''' <summary>
    ''' Turns the code into display text. UserGetFormattedValue may supply the whole result.
    ''' Otherwise N, P and Y map to fixed phrases, and Nothing or any other code gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_BeenInCare), result) Then
                ' Nothing is handled before the Select Case, so the case arms only ever compare
                ' real strings.
                If PupilID_BeenInCare Is Nothing Then
                    result = ""
                Else
                    Select Case PupilID_BeenInCare
                        Case "N"
                            ' These phrases are literal text, not looked up through
                            ' XperiosLanguage as the labels are.
                            result = "No"
                        Case "P"
                            result = "Prefer not to say"
                        Case "Y"
                            result = "Yes"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_BeenInCare), result) Then result = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Compares the raw code with "", so a blank code and a missing pupil both hide the field in
    ''' ViewMode 0. An unknown code is still shown, even though its Formatted text is empty.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_BeenInCare_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_BeenInCare))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_BeenInCare = "" Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the No choice. The key is a literal string instead of NameOf, so renaming
    ''' properties here will not update it. For Notspecified the choice is always shown, with no
    ''' ViewMode or value check.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_BeenInCare_No_Visible As Boolean
        Get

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
    ''' Same rule as the No choice, for the P code. The key keeps the spelling PerferNotToSay, so
    ''' user code must match that exact string.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible As Boolean
        Get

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
    ''' Same rule for the Y code; it is shown unless user code answers Hide or an unrecognised
    ''' value.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_BeenInCare_Yes_Visible As Boolean
        Get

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

    ''' <summary>
    ''' Free text of up to 50 characters, per the attribute. Design mode returns a bracketed
    ''' placeholder instead of reading PupilID_PupilLK.
    ''' </summary>
    <VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
    Public ReadOnly Property PupilID_TimeInCare As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TimeInCare Value)"
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.TimeInCare)
        End Get
    End Property

    Public ReadOnly Property PupilID_TimeInCare_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_TimeInCare), result) Then result = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ViewMode 0 when the text is "" or Nothing; otherwise the usual override order
    ''' applies.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_TimeInCare_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_TimeInCare))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_TimeInCare = "" Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean, so the Nothing branch of If() converts to False. A missing pupil and a pupil stored
    ''' as False read the same.
    ''' </summary>
    <VSEditor("tblPupil", "YoungCarer")>
    Public ReadOnly Property PupilID_YoungCarer As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.YoungCarer)
        End Get
    End Property

    Public ReadOnly Property PupilID_YoungCarer_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_YoungCarer), result) Then result = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test here: False is treated as a real answer. For Notspecified the
    ''' field is visible in every ViewMode, and only user code can hide it.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_YoungCarer_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_YoungCarer))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identifier of the first contact as a Guid?, read from PupilID_PupilLK.Contact1ID. It is
    ''' Nothing when there is no pupil, and a fixed Guid in design mode.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1ID")>
    Public ReadOnly Property PupilID_Contact1ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact1ID)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1ID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1ID), result) Then result = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Hidden for Notspecified only when ViewMode is 0 and no Contact1ID is stored.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Contact1ID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1ID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Contact1ID Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second contact identifier; it mirrors Contact1ID, reading from the Contact2ID column.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2ID")>
    Public ReadOnly Property PupilID_Contact2ID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact2ID)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2ID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2ID), result) Then result = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the first contact's visibility, applied to Contact2ID.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Contact2ID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2ID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Contact2ID Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' The relationship type of the first contact is a Guid? too, so emptiness again means no value
    ''' rather than a blank string.
    ''' </summary>
    <VSEditor("tblPupil", "Contact1RelationshipType")>
    Public ReadOnly Property PupilID_Contact1RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact1RelationshipType)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact1RelationshipType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact1RelationshipType), result) Then result = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless user code hides it, or ViewMode is 0 and no relationship type is stored.
    ''' </summary>
    Public Overloads ReadOnly Property PupilID_Contact1RelationshipType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact1RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Contact1RelationshipType Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Relationship type for the second contact, paired with Contact2ID.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2RelationshipType")>
    Public ReadOnly Property PupilID_Contact2RelationshipType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.Contact2RelationshipType)
        End Get
    End Property

    Public ReadOnly Property PupilID_Contact2RelationshipType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_Contact2RelationshipType), result) Then result = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property PupilID_Contact2RelationshipType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_Contact2RelationshipType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        If PupilID_Contact2RelationshipType Is Nothing Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text of up to 250 characters, per the attribute. In design mode a bracketed placeholder
    ''' is returned.
    ''' </summary>
    <VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
    Public ReadOnly Property PupilID_EducationEstablishment As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EducationEstablishment Value)"
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.EducationEstablishment)
        End Get
    End Property

    Public ReadOnly Property PupilID_EducationEstablishment_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_EducationEstablishment), result) Then result = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
            Return result
        End Get
    End Property

    Public Overloads ReadOnly Property PupilID_EducationEstablishment_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility(NameOf(PupilID_EducationEstablishment))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then

                        ' The "" test also catches Nothing, so a pupil with no value and a missing
                        ' pupil both hide the field in ViewMode 0.
                        If PupilID_EducationEstablishment = "" Then
                            Return False
                        End If

                        Return True

                    End If
                    Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from PupilID_PupilLK. In design mode a string literal is returned and
    ''' converted to Date? by Visual Basic's implicit conversion.
    ''' </summary>
    <VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' This property has no Visible flag here; only its value, Formatted text and Label
            ' appear.
            Return If(PupilID_PupilLK Is Nothing, Nothing, PupilID_PupilLK.ContactShareInfoQuestionDate)
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue may supply the text. Otherwise a present date is rendered as
    ''' dd-MMM-yy: a two-digit day, the culture's abbreviated month name and a two-digit year. In an
    ''' English culture, day 3 of the ninth month gives "03-Sep-" followed by the year's last two
    ''' digits.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(PupilID_ContactShareInfoQuestionDate), result) Then
                ' Without a value the result stays "", so the formatter never receives an empty
                ' Date?.
                If PupilID_ContactShareInfoQuestionDate.HasValue Then
                    ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so
                    ' the text follows the display language of the current thread.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ContactShareInfoQuestionDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the date. The override is keyed by the full property name, and the fallback uses
    ''' the language key ContactShareInfoQuestionDate.
    ''' </summary>
    Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(PupilID_ContactShareInfoQuestionDate), result) Then result = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
            Return result
        End Get
    End Property


#End Region


End Class
