Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region "Navigational Properties"

    ''' <summary>
    ''' The label lookup is the same for every _Label property here. A per-user label for the field
    ''' key wins. When UserGetLabelDsc returns False, the language table supplies the text, and the
    ''' second argument is the English default.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_LandLine1", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' The visibility rules are the same for every _Visible property here. cvNever hides the field
    ''' and cvAlways shows it. cvConditional depends on ViewMode. Any other result leaves the
    ''' initial False, so an unrecognised setting hides the field.
    ''' </summary>
    Public ReadOnly Property PupilID_LandLine1_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_LandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    ' Only Normal view can hide a conditional field for being empty. Every other
                    ' view mode shows it whether or not it holds a value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' VB string equality treats Nothing as equal to "". A missing landline
                            ' therefore hides the field in Normal view just as an empty one does.
                            If PupilID_LandLine1 = "" Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' This reads through to PupilID_PupilLK. Design mode returns a fixed placeholder instead of
    ''' touching the lookup.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property PupilID_ZendevioContactID As Guid?
        Get
            Dim returnValue As Guid?

            If Bootstrapper.IsDesignMode Then
                returnValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional gives Nothing when PupilID_PupilLK is Nothing, so the
                ' result is Nothing both for an unloaded lookup and for a contact with no ID.
                returnValue = PupilID_PupilLK?.ZendevioContactID
            End If


            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_ZendevioContactID_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_ZendevioContactID", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rules as the landline, except that emptiness means Nothing rather than an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property PupilID_ZendevioContactID_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_ZendevioContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' The design-mode placeholder is non-null, so in design mode this test
                            ' always passes and a conditional field stays visible.
                            If PupilID_ZendevioContactID Is Nothing Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A Boolean pass-through to PupilID_PupilLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property PupilID_BlockAllCommunication As Boolean
        Get
            Dim returnValue As Boolean

            If Bootstrapper.IsDesignMode Then
                returnValue = False
            Else
                returnValue = PupilID_PupilLK?.BlockAllCommunication
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_BlockAllCommunication_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_BlockAllCommunication", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state. cvConditional therefore ends up True in every view mode and
    ''' behaves exactly like cvAlways.
    ''' </summary>
    Public ReadOnly Property PupilID_BlockAllCommunication_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    ' Both branches set True. An emptiness test like the one on the string fields
                    ' would change this to hide False values in Normal view.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            bVisibility = True
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A Boolean pass-through to PupilID_PupilLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            Dim returnValue As Boolean

            If Bootstrapper.IsDesignMode Then
                returnValue = False
            Else
                returnValue = PupilID_PupilLK?.Archive
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_Archive_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_Archive", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' cvConditional always shows this Boolean field, the same as cvAlways. Only cvNever or an
    ''' unrecognised setting hides it.
    ''' </summary>
    Public ReadOnly Property PupilID_Archive_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            bVisibility = True
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A Boolean pass-through to PupilID_PupilLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblPupil", "Contact2IncludeInCorrespondence")>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence As Boolean
        Get
            Dim returnValue As Boolean

            If Bootstrapper.IsDesignMode Then
                returnValue = False
            Else
                returnValue = PupilID_PupilLK?.Contact2IncludeInCorrespondence
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_Contact2IncludeInCorrespondence", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2Include In Correspondence")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' cvConditional always shows this Boolean field, the same as cvAlways.
    ''' </summary>
    Public ReadOnly Property PupilID_Contact2IncludeInCorrespondence_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_Contact2IncludeInCorrespondence")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            bVisibility = True
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A Boolean pass-through to PupilID_PupilLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblPupil", "MatureStudent")>
    Public ReadOnly Property PupilID_MatureStudent As Boolean
        Get
            Dim returnValue As Boolean

            If Bootstrapper.IsDesignMode Then
                returnValue = False
            Else
                returnValue = PupilID_PupilLK?.MatureStudent
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_MatureStudent_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_MatureStudent", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' cvConditional always shows this Boolean field, the same as cvAlways.
    ''' </summary>
    Public ReadOnly Property PupilID_MatureStudent_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_MatureStudent")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            bVisibility = True
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A string pass-through to PupilID_PupilLK. It is Nothing when the lookup is Nothing. The
    ''' design-mode placeholder is non-empty, so a conditional field stays visible in the designer.
    ''' </summary>
    <VSEditor("tblPupil", "Pronouns", MaxLength:=30)>
    Public ReadOnly Property PupilID_Pronouns As String
        Get
            Dim returnValue As String

            If Bootstrapper.IsDesignMode Then
                returnValue = "(Pronouns Value)"
            Else
                returnValue = PupilID_PupilLK?.Pronouns
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_Pronouns_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_Pronouns", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rules as the landline. Nothing and "" both count as empty and hide the field in Normal
    ''' view under cvConditional.
    ''' </summary>
    Public ReadOnly Property PupilID_Pronouns_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_Pronouns")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            ' The = "" test also catches Nothing, so no separate null check is
                            ' needed.
                            If PupilID_Pronouns = "" Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A string pass-through to PupilID_PupilLK. It is Nothing when the lookup is Nothing. The
    ''' design-mode placeholder is non-empty.
    ''' </summary>
    <VSEditor("tblPupil", "GenderSelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_GenderSelfIdentify As String
        Get
            Dim returnValue As String

            If Bootstrapper.IsDesignMode Then
                returnValue = "(GenderSelfIdentify Value)"
            Else
                returnValue = PupilID_PupilLK?.GenderSelfIdentify
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_GenderSelfIdentify_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_GenderSelfIdentify", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Nothing and "" both hide the field in Normal view under cvConditional. Other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_GenderSelfIdentify_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_GenderSelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If PupilID_GenderSelfIdentify = "" Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A string pass-through to PupilID_PupilLK. It is Nothing when the lookup is Nothing. The
    ''' design-mode placeholder is non-empty.
    ''' </summary>
    <VSEditor("tblPupil", "EthnicitySelfIdentify", MaxLength:=30)>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify As String
        Get
            Dim returnValue As String

            If Bootstrapper.IsDesignMode Then
                returnValue = "(EthnicitySelfIdentify Value)"
            Else
                returnValue = PupilID_PupilLK?.EthnicitySelfIdentify
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_EthnicitySelfIdentify", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Nothing and "" both hide the field in Normal view under cvConditional. Other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_EthnicitySelfIdentify_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_EthnicitySelfIdentify")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If PupilID_EthnicitySelfIdentify = "" Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A Boolean pass-through to PupilID_PupilLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblPupil", "FSM")>
    Public ReadOnly Property PupilID_FSM As Boolean
        Get
            Dim returnValue As Boolean

            If Bootstrapper.IsDesignMode Then
                returnValue = False
            Else
                returnValue = PupilID_PupilLK?.FSM
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_FSM_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_FSM", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("FSM", "FSM")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' cvConditional always shows this Boolean field, the same as cvAlways.
    ''' </summary>
    Public ReadOnly Property PupilID_FSM_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_FSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            bVisibility = True
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' A Boolean pass-through to PupilID_PupilLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblPupil", "PupilPremium")>
    Public ReadOnly Property PupilID_PupilPremium As Boolean
        Get
            Dim returnValue As Boolean

            If Bootstrapper.IsDesignMode Then
                returnValue = False
            Else
                returnValue = PupilID_PupilLK?.PupilPremium
            End If

            Return returnValue

        End Get
    End Property


    Public ReadOnly Property PupilID_PupilPremium_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_PupilPremium", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' cvConditional always shows this Boolean field, the same as cvAlways.
    ''' </summary>
    Public ReadOnly Property PupilID_PupilPremium_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_PupilPremium")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            bVisibility = True
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' This is Nothing both when PupilID_PupilLK is Nothing and when no date is stored. Design mode
    ''' returns a fixed date so the formatted text and conditional visibility have something to
    ''' show.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate1")>
    Public ReadOnly Property PupilID_ConsentDate1 As Date?
        Get
            Dim returnValue As Date?

            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text with the current culture's rules.
                returnValue = CDate("01-Jan-2000")
            Else
                returnValue = PupilID_PupilLK?.ConsentDate1
            End If

            Return returnValue

        End Get
    End Property


    ''' <summary>
    ''' Formatted display text. A value from UserGetFormattedValue wins. Otherwise the date is
    ''' written as two-digit day, abbreviated month and two-digit year, so 1 January 2000 becomes
    ''' "01-Jan-00" under an English UI culture. With no override and no date the result is "".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Formatted As String
        Get
            Dim sFormated As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate1", sFormated) = False Then
                ' Without this check a missing date would go to String.Format and produce an empty
                ' string anyway. The check keeps the "" result explicit and skips formatting.
                If PupilID_ConsentDate1 IsNot Nothing Then
                    ' The month abbreviation comes from CurrentUICulture, not CurrentCulture. The
                    ' two cultures can differ, so the month name follows the interface language
                    ' rather than the regional settings.
                    sFormated = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate1)
                End If
            End If

            Return sFormated

        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate1_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate1", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rules as the other fields. A Nothing date hides the field in Normal view under
    ''' cvConditional.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate1_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate1")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If PupilID_ConsentDate1 Is Nothing Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1. It is Nothing when the lookup or the date is missing, and design
    ''' mode returns the fixed date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate2")>
    Public ReadOnly Property PupilID_ConsentDate2 As Date?
        Get
            Dim returnValue As Date?

            If Bootstrapper.IsDesignMode Then
                returnValue = CDate("01-Jan-2000")
            Else
                returnValue = PupilID_PupilLK?.ConsentDate2
            End If

            Return returnValue

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1_Formatted. The user override wins, otherwise dd-MMM-yy in the UI
    ''' culture, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Formatted As String
        Get
            Dim sFormated As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate2", sFormated) = False Then
                If PupilID_ConsentDate2 IsNot Nothing Then
                    sFormated = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate2)
                End If
            End If

            Return sFormated

        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate2_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate2", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' A Nothing date hides the field in Normal view under cvConditional. Other view modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate2_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate2")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If PupilID_ConsentDate2 Is Nothing Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1. It is Nothing when the lookup or the date is missing, and design
    ''' mode returns the fixed date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate3")>
    Public ReadOnly Property PupilID_ConsentDate3 As Date?
        Get
            Dim returnValue As Date?

            If Bootstrapper.IsDesignMode Then
                returnValue = CDate("01-Jan-2000")
            Else
                returnValue = PupilID_PupilLK?.ConsentDate3
            End If

            Return returnValue

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1_Formatted. The user override wins, otherwise dd-MMM-yy in the UI
    ''' culture, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Formatted As String
        Get
            Dim sFormated As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate3", sFormated) = False Then
                If PupilID_ConsentDate3 IsNot Nothing Then
                    sFormated = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate3)
                End If
            End If

            Return sFormated

        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate3_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate3", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' A Nothing date hides the field in Normal view under cvConditional. Other view modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate3_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate3")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If PupilID_ConsentDate3 Is Nothing Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1. It is Nothing when the lookup or the date is missing, and design
    ''' mode returns the fixed date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate4")>
    Public ReadOnly Property PupilID_ConsentDate4 As Date?
        Get
            Dim returnValue As Date?

            If Bootstrapper.IsDesignMode Then
                returnValue = CDate("01-Jan-2000")
            Else
                returnValue = PupilID_PupilLK?.ConsentDate4
            End If

            Return returnValue

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1_Formatted. The user override wins, otherwise dd-MMM-yy in the UI
    ''' culture, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Formatted As String
        Get
            Dim sFormated As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate4", sFormated) = False Then
                If PupilID_ConsentDate4 IsNot Nothing Then
                    sFormated = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate4)
                End If
            End If

            Return sFormated

        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate4_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate4", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' A Nothing date hides the field in Normal view under cvConditional. Other view modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate4_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate4")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If PupilID_ConsentDate4 Is Nothing Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1. It is Nothing when the lookup or the date is missing, and design
    ''' mode returns the fixed date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate5")>
    Public ReadOnly Property PupilID_ConsentDate5 As Date?
        Get
            Dim returnValue As Date?

            If Bootstrapper.IsDesignMode Then
                returnValue = CDate("01-Jan-2000")
            Else
                returnValue = PupilID_PupilLK?.ConsentDate5
            End If

            Return returnValue

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1_Formatted. The user override wins, otherwise dd-MMM-yy in the UI
    ''' culture, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Formatted As String
        Get
            Dim sFormated As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate5", sFormated) = False Then
                If PupilID_ConsentDate5 IsNot Nothing Then
                    sFormated = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate5)
                End If
            End If

            Return sFormated

        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate5_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate5", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
            End If

            Return lLabel
        End Get
    End Property

    ''' <summary>
    ''' A Nothing date hides the field in Normal view under cvConditional. Other view modes always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate5_Visible As Boolean
        Get
            Dim bVisibility As Boolean = False

            Select Case UserCodeCheckVisibility("PupilID_ConsentDate5")
                Case TortenixCoreEnums.CheckVisibilityEnum.cvNever
                    bVisibility = False
                Case TortenixCoreEnums.CheckVisibilityEnum.cvAlways
                    bVisibility = True
                Case TortenixCoreEnums.CheckVisibilityEnum.cvConditional
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal
                            If PupilID_ConsentDate5 Is Nothing Then
                                bVisibility = False
                            Else
                                bVisibility = True
                            End If
                        Case Else
                            bVisibility = True
                    End Select
            End Select

            Return bVisibility

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1. It is Nothing when the lookup or the date is missing, and design
    ''' mode returns the fixed date.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentDate6")>
    Public ReadOnly Property PupilID_ConsentDate6 As Date?
        Get
            Dim returnValue As Date?

            If Bootstrapper.IsDesignMode Then
                returnValue = CDate("01-Jan-2000")
            Else
                returnValue = PupilID_PupilLK?.ConsentDate6
            End If

            Return returnValue

        End Get
    End Property


    ''' <summary>
    ''' Same rules as ConsentDate1_Formatted. The user override wins, otherwise dd-MMM-yy in the UI
    ''' culture, and "" when there is no date.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentDate6_Formatted As String
        Get
            Dim sFormated As String = ""

            If UserGetFormattedValue("PupilID_ConsentDate6", sFormated) = False Then
                If PupilID_ConsentDate6 IsNot Nothing Then
                    sFormated = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_ConsentDate6)
                End If
            End If

            Return sFormated

        End Get
    End Property

    Public ReadOnly Property PupilID_ConsentDate6_Label As String
        Get
            Dim lLabel As String = ""

            If UserGetLabelDsc("PupilID_ConsentDate6", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
            End If

            Return lLabel
        End Get
    End Property


#End Region

    Public Sub New()

    End Sub

    End Class
