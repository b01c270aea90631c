' Exposes the fields of an audition record as read-only display properties of the applicant view
' model. Each field has a group of sibling properties: the value, a label, a visibility flag and,
' for cost, status and the dates, a formatted string. Every value getter reads through
' Audition_AuditionLK and falls back to its type's default when IsNull is true, while design mode
' returns fixed placeholders instead. The label, formatted and visibility getters first ask the
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility hooks, keyed by the
' property's own name, and use their built-in rule only when the hook does not supply an answer.
' None of these properties keeps state of its own, so each read goes back to Audition_AuditionLK
' and no call order is needed between them.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Data.SqlClient

Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Audition "

    ''' <summary>
    ''' Text field read through Audition_AuditionLK. Design mode returns before Audition_AuditionLK
    ''' is touched, so a designer sees the bracketed placeholder text. At run time a null lookup
    ''' yields Nothing, which the Visible getter below treats the same as an empty description.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_FullDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FullDsc Value)"
            Else
                With Audition_AuditionLK
                    ' IsNull must be tested before any field of the With target is read. Returning
                    ' Nothing here gives callers a null reference rather than an empty string, so
                    ' code that uses the text directly has to allow for null.
                    If .IsNull Then Return Nothing
                    Return .FullDsc
                End With
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc receives the property name as its key and newLabel starting as an empty
    ''' string. When it returns True, newLabel is returned as it stands after the call. Otherwise
    ''' GetTextString is asked for key FullDsc, with Full as the default wording.
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_FullDsc", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("FullDsc", "Full")
            End If
            Return newLabel
        End Get
    End Property
    ''' <summary>
    ''' The hook's answer wins first: HideAlways and ShowAlways decide outright. Only Default
    ''' applies the built-in rule, which hides the field in ViewStatic mode when it has nothing to
    ''' show and shows it in every other view mode.
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' In VB string equality, Nothing equals an empty string, so this one test
                        ' hides both a null lookup and a stored empty description in static view.
                        If Audition_FullDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three cases handled above;
            ' the field is then hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same read pattern as FullDsc. A null lookup gives Nothing and design mode gives a bracketed
    ''' placeholder, so a designer can tell the two text fields apart.
    ''' </summary>
    <VSEditor("tblAudition", "Audience", MaxLength:=10000)>
    Public ReadOnly Property Audition_Audience() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Audience Value)"
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .Audience
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_Audience_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_Audience", newLabel) Then
                ' Here the text key and the default wording are the same word. The label therefore
                ' reads Audience unless the hook or GetTextString supplies something else.
                newLabel = EnsembleViewModel.GetTextString("Audience", "Audience")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_Audience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Nothing and an empty string both compare equal to an empty string here,
                        ' so an audition with no audience text is hidden in static view.
                        If Audition_Audience = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid: a null lookup returns an empty Nullable, so callers must test HasValue rather
    ''' than compare the result with a Guid.
    ''' </summary>
    <VSEditor("tblAudition", "ActivitySection")>
    Public ReadOnly Property Audition_ActivitySection() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .ActivitySection
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ActivitySection_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_ActivitySection", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' In static view the section is hidden only when no value is present. Any
                        ' Guid that is present counts as something to show.
                        If Not Audition_ActivitySection.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read the same way as ActivitySection. A null lookup and a missing stored level
    ''' both come back without a value.
    ''' </summary>
    <VSEditor("tblAudition", "ActivityLevel")>
    Public ReadOnly Property Audition_ActivityLevel() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .ActivityLevel
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_ActivityLevel_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_ActivityLevel", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Same HasValue rule as ActivitySection: static view hides the level only
                        ' when it is absent.
                        If Not Audition_ActivityLevel.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long free text with the same design-mode and null handling as FullDsc.
    ''' </summary>
    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property Audition_MinimumRequirements() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .MinimumRequirements
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_MinimumRequirements_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_MinimumRequirements", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_MinimumRequirements_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Nothing and an empty string both hide the requirements in static view,
                        ' via VB string equality.
                        If Audition_MinimumRequirements = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Long free text, read like the other text fields. A null lookup gives a null reference rather
    ''' than an empty string.
    ''' </summary>
    <VSEditor("tblAudition", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property Audition_Instructions() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Instructions Value)"
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .Instructions
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_Instructions_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_Instructions", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Blank or missing instructions are hidden in static view. Any non-empty
                        ' text, even whitespace, shows.
                        If Audition_Instructions = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte is a value type, so Return Nothing on a null lookup yields 0, which looks the same as a
    ''' stored age of 0. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblAudition", "AgeFrom")>
    Public ReadOnly Property Audition_AgeFrom() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .AgeFrom
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AgeFrom_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_AgeFrom", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("AgeFrom", "Age From")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_AgeFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Ages have no emptiness test, so in the Default case both branches return
                    ' True. The field shows in every view mode, even when the lookup is null and
                    ' the value reads as 0.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same Byte handling as AgeFrom: a null lookup reads as 0 and design mode returns 1. Nothing
    ''' here checks that AgeTo is at least AgeFrom.
    ''' </summary>
    <VSEditor("tblAudition", "AgeTo")>
    Public ReadOnly Property Audition_AgeTo() As Byte
        Get
            If Bootstrapper.isDesignMode Then
                Return 1
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .AgeTo
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AgeTo_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_AgeTo", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("AgeTo", "Age To")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_AgeTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AgeTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' As with AgeFrom, static view shows the value whatever it is.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Decimal is a value type, so a null lookup returns 0 through Return Nothing. Design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblAudition", "Cost")>
    Public ReadOnly Property Audition_Cost() As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return New Decimal(1)
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .Cost
                End With
            End If
        End Get
    End Property
    ''' <summary>
    ''' The UserGetFormattedValue hook may supply the display text, in the same way UserGetLabelDsc
    ''' supplies labels. Otherwise the {0:c} currency format is applied.
    ''' </summary>
    Public ReadOnly Property Audition_Cost_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_Cost", formattedValue) Then
                ' String.Format without a provider uses the current culture's currency pattern.
                ' For example, 12.5 under en-GB becomes £12.50, and a null lookup formats its 0 as
                ' £0.00.
                formattedValue = String.Format("{0:c}", Audition_Cost)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_Cost_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_Cost", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Static view hides a zero cost, which covers both a stored 0 and a null
                        ' lookup. Any non-zero amount, negative or positive, shows.
                        If Audition_Cost = 0 Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid, so a null lookup returns Guid's default value rather than an empty
    ''' Nullable. This differs from ActivitySection and ActivityLevel, which can report no value.
    ''' </summary>
    <VSEditor("tblAudition", "LedgerCode")>
    Public ReadOnly Property Audition_LedgerCode() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .LedgerCode
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_LedgerCode_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_LedgerCode", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' A non-nullable Guid has no HasValue test, so the ledger code shows in static
                    ' view whatever it holds.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Single-character status code. The design-time placeholder L is one of the two codes that the
    ''' formatted property below translates.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionStatus", MaxLength:=1)>
    Public ReadOnly Property Audition_AuditionStatus() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "L"
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .AuditionStatus
                End With
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the code into display text unless UserGetFormattedValue supplies its own. L gives
    ''' Live, P gives Pending, and a null lookup or any other code gives an empty string.
    ''' </summary>
    Public ReadOnly Property Audition_AuditionStatus_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_AuditionStatus", formattedValue) Then
                ' Checking for Nothing before the Select maps a null lookup straight to an empty
                ' string.
                If Audition_AuditionStatus Is Nothing Then
                    formattedValue = ""
                Else
                    Select Case Audition_AuditionStatus
                        Case "L"
                            formattedValue = "Live"
                        Case "P"
                            formattedValue = "Pending"
                        ' Unrecognised codes are not echoed back; they display as blank text.
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionStatus_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_AuditionStatus", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("AuditionStatus", "Audition Status")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_AuditionStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Visibility tests the raw code, not the translated text. A code other
                        ' than L or P therefore still shows in static view, even though its
                        ' formatted value is blank.
                        If Audition_AuditionStatus = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid read like LedgerCode. A null lookup yields the type's default rather than
    ''' an empty Nullable.
    ''' </summary>
    <VSEditor("tblAudition", "VATCode")>
    Public ReadOnly Property Audition_VATCode() As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .VATCode
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_VATCode_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_VATCode", newLabel) Then
                ' Key and default wording are both VATCode, with no space, unlike the spaced
                ' defaults of the other labels.
                newLabel = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Like LedgerCode, the VAT code has no emptiness test and shows in static
                        ' view whatever it holds.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid, so an audition without a linked form, or a null lookup, comes back without a
    ''' value.
    ''' </summary>
    <VSEditor("tblAudition", "AdditionalInformationForm")>
    Public ReadOnly Property Audition_AdditionalInformationForm() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .AdditionalInformationForm
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_AdditionalInformationForm_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_AdditionalInformationForm", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Static view hides the form reference only when HasValue is false.
                        If Not Audition_AdditionalInformationForm.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean: a null lookup returns False, which is the same as a stored False and the
    ''' design-time value.
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceRequired")>
    Public ReadOnly Property Audition_EvidenceRequired() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .EvidenceRequired
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_EvidenceRequired", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("EvidenceRequired", "Evidence Required")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceRequired_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Flags are never treated as empty. In the Default case they show in every
                    ' view mode, whether the value is True or False.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text read like FullDsc. A null lookup gives a null reference.
    ''' </summary>
    <VSEditor("tblAudition", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property Audition_EvidenceDsc() As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(EvidenceDsc Value)"
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .EvidenceDsc
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceDsc_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_EvidenceDsc", newLabel) Then
                ' The default wording is Evidence, shorter than the EvidenceDsc key that is passed
                ' with it.
                newLabel = EnsembleViewModel.GetTextString("EvidenceDsc", "Evidence")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_EvidenceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Blank or missing evidence text is hidden in static view through VB
                        ' string equality.
                        If Audition_EvidenceDsc = "" Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag. False comes back for a stored False, for a null lookup and in design mode
    ''' alike.
    ''' </summary>
    <VSEditor("tblAudition", "RequestExperience")>
    Public ReadOnly Property Audition_RequestExperience() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .RequestExperience
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_RequestExperience_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_RequestExperience", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("RequestExperience", "Request Experience")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_RequestExperience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag with the same null and design-mode handling as RequestExperience.
    ''' </summary>
    <VSEditor("tblAudition", "RequestReason")>
    Public ReadOnly Property Audition_RequestReason() As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .RequestReason
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_RequestReason_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_RequestReason", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("RequestReason", "Request Reason")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_RequestReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' As with the other flags, static view shows the value in the Default case
                        ' whether it is True or False.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Date. A null lookup returns Date's default value, DateTime.MinValue. Design
    ''' mode parses the text 01-Jan-2000 with CDate.
    ''' </summary>
    <VSEditor("tblAudition", "OpenDate")>
    Public ReadOnly Property Audition_OpenDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .OpenDate
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_OpenDate_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_OpenDate", formattedValue) Then
                ' Formats with the current UI culture, not the current culture, using dd-MMM-yy.
                ' With English month names, the design value prints as 01-Jan-00 and a null
                ' lookup's default Date prints as 01-Jan-01.
                formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_OpenDate)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_OpenDate_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_OpenDate", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("OpenDate", "Open Date")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_OpenDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' The literal #12:00:00 AM# has only a time part, so its date part is the
                        ' default and it equals DateTime.MinValue. This hides both an unset open
                        ' date and a null lookup in static view.
                        If Audition_OpenDate = #12:00:00 AM# Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Date read like OpenDate. A null lookup gives DateTime.MinValue.
    ''' </summary>
    <VSEditor("tblAudition", "CloseDate")>
    Public ReadOnly Property Audition_CloseDate() As Date
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .CloseDate
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_CloseDate_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_CloseDate", formattedValue) Then
                ' Same dd-MMM-yy UI-culture format as OpenDate. Nothing here compares the close
                ' date with the open date.
                formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CloseDate)
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_CloseDate_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_CloseDate", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("CloseDate", "Close Date")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_CloseDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Compares with DateTime.MinValue, like OpenDate, so a missing close date
                        ' is hidden in static view.
                        If Audition_CloseDate = #12:00:00 AM# Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date: unlike OpenDate and CloseDate, a null lookup returns an empty Nullable rather
    ''' than DateTime.MinValue.
    ''' </summary>
    <VSEditor("tblAudition", "CourseStartDate")>
    Public ReadOnly Property Audition_CourseStartDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                With Audition_AuditionLK
                    If .IsNull Then Return Nothing
                    Return .CourseStartDate
                End With
            End If
        End Get
    End Property
    Public ReadOnly Property Audition_CourseStartDate_Formatted() As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("Audition_CourseStartDate", formattedValue) Then
                ' The HasValue guard leaves a missing start date as an empty string instead of
                ' formatting a default date. Otherwise it uses the same dd-MMM-yy UI-culture
                ' format as the other dates.
                If Audition_CourseStartDate.HasValue Then
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_CourseStartDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property Audition_CourseStartDate_Label() As String
        Get
            Dim newLabel As String = ""
            If Not UserGetLabelDsc("Audition_CourseStartDate", newLabel) Then
                newLabel = EnsembleViewModel.GetTextString("CourseStartDate", "Course Start Date")
            End If
            Return newLabel
        End Get
    End Property
    Public ReadOnly Property Audition_CourseStartDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_CourseStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewStatic Then
                        ' Static view hides the start date only when no value is present. Any
                        ' present date shows, including DateTime.MinValue.
                        If Not Audition_CourseStartDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
