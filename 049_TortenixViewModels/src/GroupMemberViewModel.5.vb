' Presents one pupil's record, reached through PupilID_PupilLK, as read-only values that a group
' member view can bind to: name, dietary, medical, care, disability and school-year details. Each
' field is built from the same set of getters. A value getter reads the lookup with
' null-conditional access and returns a placeholder in design mode. A _Label getter asks the
' UserGetLabelDsc hook and otherwise falls back to EnsembleViewModel.GetTextString. A _Visible
' getter lets UserCodeCheckVisibility force the answer before applying a ViewMode rule, and a few
' fields add a _Formatted getter behind the UserGetFormattedValue hook. Nothing is cached, so
' every getter re-reads the lookup and reflects the record it points at when called.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.CoreFunctions

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

    ''' <summary>
    ''' The hook result is checked first. ReturnFalse and ReturnTrue are final, and DefaultCheck
    ''' falls into the ViewMode test. Under DefaultCheck only View mode can hide the field, and only
    ''' when the number is 0; in any other mode a 0 is still shown.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_PupilNo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is 0 the Don't display
                            If PupilID_PupilNo = 0 Then Return False
                        ' Every mode other than View skips the emptiness test and falls through to
                        ' the Return True below.
                        Case Else
                    End Select
                    Return True
            End Select
            ' This is reached only when the hook returns a member other than the three handled
            ' above, so an unrecognised result hides the field rather than showing it.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields in this file, the attribute names tblContact rather than tblPupil,
    ''' although the value is still read from the same PupilID_PupilLK object.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property PupilID_LastName As String
        Get
            ' Design mode returns a bracketed placeholder instead of touching the lookup. Because
            ' the placeholder is non-empty, the View-mode emptiness check in the matching _Visible
            ' getter does not hide it in the designer.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when PupilID_PupilLK is Nothing,
            ' so a member with no pupil lookup returns Nothing here rather than an empty string.
            Return PupilID_PupilLK?.LastName
        End Get
    End Property
    ''' <summary>
    ''' l starts as an empty string and is returned as it stands after the hook call whenever the
    ''' hook reports True. Only when it reports False is the text entry keyed "LastName" used, with
    ''' "Last Name" as its default. The hook is keyed by the full property name and the text lookup
    ''' by the bare column name.
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_LastName", l) Then
                l = EnsembleViewModel.GetTextString("LastName", "Last Name" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' The decision order is the same as for the number field, but emptiness is tested with VB
    ''' string equality, where Nothing equals "". In View mode a missing lookup and a blank last
    ''' name therefore both hide the field. A value of a single space is not equal to "" and stays
    ''' visible.
    ''' </summary>
    Public ReadOnly Property PupilID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LastName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is "" the Don't display
                            If PupilID_LastName = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 10000 is metadata on the attribute; the getter returns whatever text the
    ''' lookup holds, without trimming or truncating it.
    ''' </summary>
    <VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DietaryNeeds As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DietaryNeeds Value)"
            End If
            Return PupilID_PupilLK?.DietaryNeeds
        End Get
    End Property
    ''' <summary>
    ''' The fallback follows the same hook-then-text-resource order, using the key "DietaryNeeds"
    ''' and the default "Dietary Needs".
    ''' </summary>
    Public ReadOnly Property PupilID_DietaryNeeds_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_DietaryNeeds", l) Then
                l = EnsembleViewModel.GetTextString("DietaryNeeds", "Dietary Needs" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Worked case: in View mode, with DietaryNeeds "" or a missing lookup, the result is False.
    ''' The same record in any other view mode returns True, because the emptiness test runs only
    ''' under View.
    ''' </summary>
    Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DietaryNeeds")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is "" the Don't display
                            If PupilID_DietaryNeeds = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read straight through the lookup like the other note fields; a missing lookup gives Nothing,
    ''' which the _Visible check below treats as empty.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalNotes As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(MedicalNotes Value)"
            End If
            Return PupilID_PupilLK?.MedicalNotes
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalNotes_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalNotes", l) Then
                l = EnsembleViewModel.GetTextString("MedicalNotes", "Medical Notes" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' The rule matches the other text fields: forced by the hook, otherwise hidden only in View
    ''' mode when the notes compare equal to "".
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalNotes")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is "" the Don't display
                            If PupilID_MedicalNotes = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Holds the raw XML text. Display code can bind the _Formatted variant below, while this
    ''' property keeps the stored string untouched.
    ''' </summary>
    <VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property PupilID_MedicalInformationXML As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(MedicalInformationXML Value)"
            End If
            Return PupilID_PupilLK?.MedicalInformationXML
        End Get
    End Property
    ''' <summary>
    ''' When the formatting hook does not supply a value, the raw string, including Nothing for a
    ''' missing lookup, is passed to FormatXMLContent, and that call's result is returned unchanged.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
        Get
            Dim l As String = ""
            If Not UserGetFormattedValue("PupilID_MedicalInformationXML", l) Then
                l = FormatXMLContent(PupilID_MedicalInformationXML)
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_MedicalInformationXML", l) Then
                l = EnsembleViewModel.GetTextString("MedicalInformationXML", "Medical Information XML" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided on the raw XML value, not on the formatted text, so a non-empty raw
    ''' string stays visible in View mode whatever FormatXMLContent produces for it.
    ''' </summary>
    Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_MedicalInformationXML")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is "" the Don't display
                            If PupilID_MedicalInformationXML = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The design-mode placeholder follows the same bracketed pattern as the other string fields;
    ''' at run time the value comes only from the lookup.
    ''' </summary>
    <VSEditor("tblPupil", "UPID", MaxLength:=50)>
    Public ReadOnly Property PupilID_UPID As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(UPID Value)"
            End If
            Return PupilID_PupilLK?.UPID
        End Get
    End Property
    Public ReadOnly Property PupilID_UPID_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_UPID", l) Then
                l = EnsembleViewModel.GetTextString("UPID", "UPID" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' View mode hides it when the value compares equal to "", which covers both an empty value and
    ''' a missing lookup.
    ''' </summary>
    Public ReadOnly Property PupilID_UPID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_UPID")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is "" the Don't display
                            If PupilID_UPID = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reading FreeSchoolMeals through ?. lifts it to a nullable Boolean, and If(..., False) turns
    ''' a missing lookup into False. Callers cannot tell an absent pupil from a recorded False.
    ''' </summary>
    <VSEditor("tblPupil", "FreeSchoolMeals")>
    Public ReadOnly Property PupilID_FreeSchoolMeals As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            Return If(PupilID_PupilLK?.FreeSchoolMeals, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_FreeSchoolMeals_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_FreeSchoolMeals", l) Then
                l = EnsembleViewModel.GetTextString("FreeSchoolMeals", "Free School Meals" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' The View branch is empty, so under DefaultCheck this flag is visible in every mode. A False
    ''' value is shown rather than hidden, unlike the empty strings and zero numbers elsewhere in
    ''' this file.
    ''' </summary>
    Public ReadOnly Property PupilID_FreeSchoolMeals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_FreeSchoolMeals")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'No check
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a four-character limit, but the getter does not enforce it; it returns
    ''' the lookup's text as stored.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)>
    Public ReadOnly Property PupilID_SEN As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(SEN Value)"
            End If
            Return PupilID_PupilLK?.SEN
        End Get
    End Property
    Public ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_SEN", l) Then
                l = EnsembleViewModel.GetTextString("SEN", "SEN" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the code compares equal to "", including when the lookup is
    ''' missing; shown in other modes.
    ''' </summary>
    Public ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is "" the Don't display
                            If PupilID_SEN = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same Boolean pattern as FreeSchoolMeals: a missing lookup collapses to False through If(...,
    ''' False), and design mode also returns False.
    ''' </summary>
    <VSEditor("tblPupil", "LookedAfterChild")>
    Public ReadOnly Property PupilID_LookedAfterChild As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            Return If(PupilID_PupilLK?.LookedAfterChild, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_LookedAfterChild_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_LookedAfterChild", l) Then
                l = EnsembleViewModel.GetTextString("LookedAfterChild", "Looked After Child" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Like the other flags, there is no View-mode test, so under DefaultCheck the flag is always
    ''' shown, whether it is True or False.
    ''' </summary>
    Public ReadOnly Property PupilID_LookedAfterChild_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_LookedAfterChild")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'No check
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode and a missing lookup both produce False, which is indistinguishable from a
    ''' stored False.
    ''' </summary>
    <VSEditor("tblPupil", "Adult")>
    Public ReadOnly Property PupilID_Adult As Boolean
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return False
            End If
            Return If(PupilID_PupilLK?.Adult, False)
        End Get
    End Property
    Public ReadOnly Property PupilID_Adult_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Adult", l) Then
                l = EnsembleViewModel.GetTextString("Adult", "Adult" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Visible in every mode unless the user-code hook returns ReturnFalse or an unhandled member.
    ''' </summary>
    Public ReadOnly Property PupilID_Adult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Adult")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'No check
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A free-text note kept separately from the eight Disability slots below; it follows the
    ''' string pattern, so a missing lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "DisabilityNote", MaxLength:=10000)>
    Public ReadOnly Property PupilID_DisabilityNote As String
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "(DisabilityNote Value)"
            End If
            Return PupilID_PupilLK?.DisabilityNote
        End Get
    End Property
    Public ReadOnly Property PupilID_DisabilityNote_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_DisabilityNote", l) Then
                l = EnsembleViewModel.GetTextString("DisabilityNote", "Disability Note" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' In View mode an empty or missing note hides the field; other modes always show it under
    ''' DefaultCheck.
    ''' </summary>
    Public ReadOnly Property PupilID_DisabilityNote_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DisabilityNote")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is "" the Don't display
                            If PupilID_DisabilityNote = "" Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored nullable Guid. With no lookup, ?. also yields Nothing, so a missing pupil
    ''' and an unset slot look the same to callers. Design mode returns a fixed parsed Guid that has
    ''' a value, so the designer never hides the slot.
    ''' </summary>
    <VSEditor("tblPupil", "Disability1")>
    Public ReadOnly Property PupilID_Disability1 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability1
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability1", l) Then
                l = EnsembleViewModel.GetTextString("Disability1", "Disability 1" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' View mode hides the slot only when the Guid? has no value. Any Guid that has a value counts
    ''' as present, whatever that value is.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability1")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability1 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Second of the eight parallel Disability slots in this file; it behaves exactly like
    ''' Disability1, differing only in the lookup member it reads.
    ''' </summary>
    <VSEditor("tblPupil", "Disability2")>
    Public ReadOnly Property PupilID_Disability2 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability2
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability2_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability2", l) Then
                l = EnsembleViewModel.GetTextString("Disability2", "Disability 2" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Same HasValue-style test as slot 1: hidden in View mode only when the slot is Nothing.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability2")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability2 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Third disability slot; a missing lookup and an unset slot both return Nothing.
    ''' </summary>
    <VSEditor("tblPupil", "Disability3")>
    Public ReadOnly Property PupilID_Disability3 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability3
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability3", l) Then
                l = EnsembleViewModel.GetTextString("Disability3", "Disability 3" )
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability3")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability3 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fourth disability slot, read through the same null-conditional access.
    ''' </summary>
    <VSEditor("tblPupil", "Disability4")>
    Public ReadOnly Property PupilID_Disability4 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability4
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability4", l) Then
                l = EnsembleViewModel.GetTextString("Disability4", "Disability 4" )
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability4")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability4 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fifth disability slot; the design-mode Guid keeps it visible in the designer.
    ''' </summary>
    <VSEditor("tblPupil", "Disability5")>
    Public ReadOnly Property PupilID_Disability5 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability5
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability5", l) Then
                l = EnsembleViewModel.GetTextString("Disability5", "Disability 5" )
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability5")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability5 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sixth disability slot; its label falls back to the text key "Disability6".
    ''' </summary>
    <VSEditor("tblPupil", "Disability6")>
    Public ReadOnly Property PupilID_Disability6 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability6
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability6", l) Then
                l = EnsembleViewModel.GetTextString("Disability6", "Disability 6" )
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability6")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability6 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Seventh disability slot, with the same nullable semantics as the others.
    ''' </summary>
    <VSEditor("tblPupil", "Disability7")>
    Public ReadOnly Property PupilID_Disability7 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability7
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability7", l) Then
                l = EnsembleViewModel.GetTextString("Disability7", "Disability 7" )
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability7")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability7 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Eighth and last disability slot in this file.
    ''' </summary>
    <VSEditor("tblPupil", "Disability8")>
    Public ReadOnly Property PupilID_Disability8 As Guid?
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return PupilID_PupilLK?.Disability8
        End Get
    End Property
    Public ReadOnly Property PupilID_Disability8_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_Disability8", l) Then
                l = EnsembleViewModel.GetTextString("Disability8", "Disability 8" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' As with slots 1 to 7, only a Nothing value hides this slot, and only in View mode.
    ''' </summary>
    Public ReadOnly Property PupilID_Disability8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_Disability8")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is Nothing the Don't display
                            If PupilID_Disability8 Is Nothing Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 rather than 0, so the View-mode zero check below keeps the field
    ''' visible in the designer. At run time If(..., 0) turns a missing lookup into 0.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property PupilID_SchoolYearOffset As Integer
        Get
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return 1
            End If
            Return If(PupilID_PupilLK?.SchoolYearOffset, 0)
        End Get
    End Property
    Public ReadOnly Property PupilID_SchoolYearOffset_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_SchoolYearOffset", l) Then
                l = EnsembleViewModel.GetTextString("SchoolYearOffset", "School Year Offset" )
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Worked cases in View mode: an offset of 0, whether stored or caused by a missing lookup,
    ''' returns False; offsets of 1 or -1 are non-zero and return True. Outside View mode all three
    ''' are shown.
    ''' </summary>
    Public ReadOnly Property PupilID_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultCheck
                    'Control Visibility by the the views view mode
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            'If View Mode and value is 0 the Don't display
                            If PupilID_SchoolYearOffset = 0 Then Return False
                        Case Else
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Stored as a one-character code. The raw code is returned here, and the _Formatted getter
    ''' below turns it into display text.
    ''' </summary>
    <VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
    Public ReadOnly Property PupilID_BeenInCare As String
        Get
            ' The placeholder "N" is a real code, so in the designer the formatted getter shows
            ' "No" rather than an empty string.
            If Core.ViewModels.Bootstrapper.isDesignMode Then
                Return "N"
            End If
            Return PupilID_PupilLK?.BeenInCare
        End Get
    End Property
    ''' <summary>
    ''' When the formatting hook does not supply text, the code is mapped by exact match. With no
    ''' Option Compare in this file, VB uses binary comparison, so the match is case-sensitive. For
    ''' example, "P" gives "Prefer no to say", while "y" or "X" falls to Case Else and gives "".
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Formatted As String
        Get
            Dim l As String = ""
            If Not UserGetFormattedValue("PupilID_BeenInCare", l) Then
                ' Nothing is handled before the Select Case, so a missing lookup produces "", the
                ' same result as an unrecognised code.
                If PupilID_BeenInCare Is Nothing Then
                    l = ""
                Else
                    Select Case PupilID_BeenInCare
                        Case "N" : l = "No"
                        Case "P" : l = "Prefer no to say"
                        Case "Y" : l = "Yes"
                        Case Else : l = ""
                    End Select
                End If
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' The hook is tried first; on False the text resource "BeenInCare" is used with "Been In Care"
    ''' as its default.
    ''' </summary>
    Public ReadOnly Property PupilID_BeenInCare_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc("PupilID_BeenInCare", l) Then
                l = EnsembleViewModel.GetTextString("BeenInCare", "Been In Care" )
            End If
            Return l
        End Get
    End Property

#End Region

End Class
