' Exposes read-only display properties for the event that this view model refers to, each read
' from the EventID_EventLK object through a null-conditional access. Most fields come as a group:
' the raw value, a _Label, a _Visible flag, and for a few a _Formatted string. The User* hooks are
' asked first and receive the property's own name as a text key, so an override and the property
' it affects are matched only by that string. While Bootstrapper.IsDesignMode is True, the value
' getters return fixed sample values and do not read EventID_EventLK. No property here has a
' setter, and each getter works out its result again on every read.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModel

#Region "Form Properties"
    ''' <summary>
    ''' Visibility is decided in layers. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright. Notspecified falls back to ViewMode: Normal mode hides the field when
    ''' EventID_EndDate equals Nothing, which is the default of its type, and every other mode shows
    ''' it.
    ''' </summary>
    Public ReadOnly Property EventID_EndDate_Visible() As Boolean
        Get
            ' The key passed here must match the property name exactly, or the hook's override
            ' will not reach this field.
            Select Case UserCodeCheckVisibility("EventID_EndDate")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For example, in Normal mode an unset end date gives False, and any other
                        ' end date gives True.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_EndDate = Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when the hook returns something other than Hide, Show or Notspecified,
            ' so any such value hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' VSEditor ties this property to table tblEvent, column AcademicYear. The value is read from
    ''' EventID_EventLK through ?. rather than from a field of this class.
    ''' </summary>
    <VSEditor("tblEvent", "AcademicYear")>
    Public ReadOnly Property EventID_AcademicYear() As Guid
        Get
            ' In design mode a fixed Guid comes back and EventID_EventLK is never touched.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.AcademicYear
        End Get
    End Property
    ''' <summary>
    ''' When UserGetLabelDsc returns True, tmpLabel is returned as that call left it. Otherwise
    ''' GetLanguageString is called with the key AcademicYear and the text "Academic Year". Because
    ''' tmpLabel starts as "", it has a defined value on every path.
    ''' </summary>
    Public ReadOnly Property EventID_AcademicYear_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_AcademicYear", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike EventID_EndDate_Visible, a Notspecified result shows this field in every view mode,
    ''' even when it has no value, because the inner Select holds only Case Else.
    ''' </summary>
    Public ReadOnly Property EventID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AcademicYear")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that EventID_Frequency_Formatted maps. In design
    ''' mode the sample "B" is returned, which formats as "BiWeekly".
    ''' </summary>
    <VSEditor("tblEvent", "Frequency", MaxLength:=1)>
    Public ReadOnly Property EventID_Frequency() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "B"
            End If
            ' Frequency is a String, so a missing EventID_EventLK makes this return Nothing
            ' instead of throwing.
            Return EventID_EventLK?.Frequency
        End Get
    End Property
    ''' <summary>
    ''' UserGetFormattedValue gets the first say. When it returns False, the code is turned into a
    ''' word: "M" gives "Monthly" and "T" gives "Termly".
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Formatted() As String
        Get
            Dim tmpFormat As String = ""
            ' If the hook returns True, the mapping below is skipped completely and tmpFormat is
            ' returned as the hook left it.
            If UserGetFormattedValue("EventID_Frequency", tmpFormat) = False Then
                ' A missing code returns "" straight away, before the Select is reached.
                If EventID_Frequency Is Nothing Then Return ""
                Select Case EventID_Frequency
                    Case "B" : Return "BiWeekly"
                    Case "D" : Return "Daily"
                    Case "M" : Return "Monthly"
                    Case "T" : Return "Termly"
                    Case "W" : Return "Weekly"
                    ' An unrecognised code such as "X" also returns "", so the raw letter is never
                    ' shown.
                    Case Else : Return ""
                End Select
            End If
            Return tmpFormat
        End Get
    End Property
    ''' <summary>
    ''' The key and the display text are the same word here. Only UserGetLabelDsc can replace it
    ''' with something else.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_Frequency", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Shows or hides the whole Frequency field, whereas the five _Visible properties that follow
    ''' control the single choices within it.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In VB, the = operator treats a Nothing string as equal to "". So in
                        ' Normal mode, both a missing EventID_EventLK and an empty code hide the
                        ' field.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_Frequency = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the BiWeekly choice. Only an explicit Hide from the hook gives False. Show,
    ''' Notspecified and any other result all give True, and ViewMode is not consulted.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_BiWeekly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_BiWeekly")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the BiWeekly choice, under the key EventID_Frequency_Daily.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Daily_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Daily")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the BiWeekly choice, under the key EventID_Frequency_Monthly.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Monthly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Monthly")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the BiWeekly choice, under the key EventID_Frequency_Termly.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Termly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Termly")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the BiWeekly choice, under the key EventID_Frequency_Weekly.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Weekly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Frequency_Weekly")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Else : Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Free-text column with MaxLength 10000. In design mode the literal "(FullDsc Value)" is shown
    ''' in its place.
    ''' </summary>
    <VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_FullDsc() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(FullDsc Value)"
            End If
            ' Returns Nothing when EventID_EventLK is Nothing.
            Return EventID_EventLK?.FullDsc
        End Get
    End Property
    ''' <summary>
    ''' The language key is FullDsc and the display text passed with it is "Full".
    ''' </summary>
    Public ReadOnly Property EventID_FullDsc_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_FullDsc", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_FullDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_FullDsc")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' An empty or Nothing description hides the field in Normal mode. Other
                        ' modes always show it, for example so it can be filled in.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_FullDsc = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Free-text audience column with MaxLength 10000. It follows the same design-mode and
    ''' null-conditional pattern as EventID_FullDsc.
    ''' </summary>
    <VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public ReadOnly Property EventID_Audience() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Audience Value)"
            End If
            Return EventID_EventLK?.Audience
        End Get
    End Property
    Public ReadOnly Property EventID_Audience_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_Audience", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Normal mode hides an empty audience. Here too, "" and Nothing count as equal.
    ''' </summary>
    Public ReadOnly Property EventID_Audience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Audience")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_Audience = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Declared as Guid?, so a missing EventID_EventLK and an unset section both come back as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblEvent", "ActivitySection")>
    Public ReadOnly Property EventID_ActivitySection() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.ActivitySection
        End Get
    End Property
    Public ReadOnly Property EventID_ActivitySection_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_ActivitySection", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Because the value is nullable, the Normal-mode test uses Is Nothing rather than comparing
    ''' with "" or 0.
    ''' </summary>
    Public ReadOnly Property EventID_ActivitySection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivitySection")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' For example, with no section set in Normal mode this returns False. Any
                        ' Guid value returns True.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_ActivitySection Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable like EventID_ActivitySection, with the same Nothing behaviour when EventID_EventLK
    ''' is absent.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityLevel")>
    Public ReadOnly Property EventID_ActivityLevel() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.ActivityLevel
        End Get
    End Property
    Public ReadOnly Property EventID_ActivityLevel_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_ActivityLevel", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_ActivityLevel_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivityLevel")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Normal mode hides an unset level, and all other modes show it.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_ActivityLevel Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Event code column limited to 30 characters by VSEditor.
    ''' </summary>
    <VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public ReadOnly Property EventID_EventCode() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(EventCode Value)"
            End If
            ' Returns Nothing when EventID_EventLK is Nothing, which the visibility check below
            ' then treats as "".
            Return EventID_EventLK?.EventCode
        End Get
    End Property
    Public ReadOnly Property EventID_EventCode_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_EventCode", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("EventCode", "Event Code")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_EventCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventCode")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A blank code hides the field in Normal mode.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_EventCode = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Long free-text column, MaxLength 10000.
    ''' </summary>
    <VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property EventID_MinimumRequirements() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(MinimumRequirements Value)"
            End If
            Return EventID_EventLK?.MinimumRequirements
        End Get
    End Property
    Public ReadOnly Property EventID_MinimumRequirements_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_MinimumRequirements", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_MinimumRequirements_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_MinimumRequirements")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Normal mode hides empty requirements, and both "" and Nothing count as
                        ' empty.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_MinimumRequirements = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Long free-text column, MaxLength 10000. It follows the same pattern as
    ''' EventID_MinimumRequirements.
    ''' </summary>
    <VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property EventID_Instructions() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Instructions Value)"
            End If
            Return EventID_EventLK?.Instructions
        End Get
    End Property
    Public ReadOnly Property EventID_Instructions_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_Instructions", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_Instructions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Instructions")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Normal mode hides empty instructions.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_Instructions = "" Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Declared as Byte, so the value fits 0 to 255. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblEvent", "AgeFrom")>
    Public ReadOnly Property EventID_AgeFrom() As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.AgeFrom
        End Get
    End Property
    Public ReadOnly Property EventID_AgeFrom_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_AgeFrom", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' When no hook overrides it, this field is shown in every mode. So an age of 0 still displays,
    ''' unlike Cost or Capacity, which are hidden at 0 in Normal mode.
    ''' </summary>
    Public ReadOnly Property EventID_AgeFrom_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AgeFrom")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Byte, like EventID_AgeFrom. No rule in this class checks it against EventID_AgeFrom.
    ''' </summary>
    <VSEditor("tblEvent", "AgeTo")>
    Public ReadOnly Property EventID_AgeTo() As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.AgeTo
        End Get
    End Property
    Public ReadOnly Property EventID_AgeTo_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_AgeTo", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Always shown unless the hook says Hide, whatever the value.
    ''' </summary>
    Public ReadOnly Property EventID_AgeTo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AgeTo")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Declared as Guid rather than Guid?, unlike EventID_ActivitySection. For that reason its
    ''' visibility below never tests for Nothing.
    ''' </summary>
    <VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventID_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property EventID_ServiceType_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_ServiceType", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return tmpLabel
        End Get
    End Property
    ''' <summary>
    ''' Notspecified shows the field in every view mode.
    ''' </summary>
    Public ReadOnly Property EventID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ServiceType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal amount. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblEvent", "Cost")>
    Public ReadOnly Property EventID_Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.Cost
        End Get
    End Property
    ''' <summary>
    ''' Formats EventID_EventLK?.Cost directly rather than EventID_Cost, so the design-mode sample
    ''' of 1 does not apply here. "{0:c}" uses the current culture's currency format; for example,
    ''' 12.5 under en-GB gives "£12.50".
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Formatted() As String
        Get
            Dim tmpFormat As String = ""
            ' A hook that returns True replaces the currency text completely.
            If UserGetFormattedValue("EventID_Cost", tmpFormat) = False Then
                Dim tmpValue As Decimal = EventID_EventLK?.Cost
                Return String.Format("{0:c}", tmpValue)
            End If
            Return tmpFormat
        End Get
    End Property
    Public ReadOnly Property EventID_Cost_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_Cost", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Cost")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Normal mode hides a zero cost. For example, 0 gives False and 0.01 gives
                        ' True.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_Cost = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal deposit amount. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblEvent", "Deposit")>
    Public ReadOnly Property EventID_Deposit() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.Deposit
        End Get
    End Property
    ''' <summary>
    ''' Like EventID_Cost_Formatted, this reads the deposit from EventID_EventLK directly and
    ''' formats it as currency in the current culture.
    ''' </summary>
    Public ReadOnly Property EventID_Deposit_Formatted() As String
        Get
            Dim tmpFormat As String = ""
            If UserGetFormattedValue("EventID_Deposit", tmpFormat) = False Then
                Dim tmpValue As Decimal = EventID_EventLK?.Deposit
                Return String.Format("{0:c}", tmpValue)
            End If
            Return tmpFormat
        End Get
    End Property
    Public ReadOnly Property EventID_Deposit_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_Deposit", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_Deposit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Deposit")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A zero deposit is hidden in Normal mode.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_Deposit = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Decimal cost for the lead delegate. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblEvent", "LeadDelegateCost")>
    Public ReadOnly Property EventID_LeadDelegateCost() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.LeadDelegateCost
        End Get
    End Property
    ''' <summary>
    ''' Reads the value directly from EventID_EventLK and formats it as currency. For example, 40
    ''' under en-GB gives "£40.00".
    ''' </summary>
    Public ReadOnly Property EventID_LeadDelegateCost_Formatted() As String
        Get
            Dim tmpFormat As String = ""
            If UserGetFormattedValue("EventID_LeadDelegateCost", tmpFormat) = False Then
                Dim tmpValue As Decimal = EventID_EventLK?.LeadDelegateCost
                Return String.Format("{0:c}", tmpValue)
            End If
            Return tmpFormat
        End Get
    End Property
    Public ReadOnly Property EventID_LeadDelegateCost_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_LeadDelegateCost", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_LeadDelegateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_LeadDelegateCost")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A zero lead delegate cost is hidden in Normal mode.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_LeadDelegateCost = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid, so Nothing means no form is linked.
    ''' </summary>
    <VSEditor("tblEvent", "AdditionalInformationForm")>
    Public ReadOnly Property EventID_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property EventID_AdditionalInformationForm_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_AdditionalInformationForm", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_AdditionalInformationForm_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AdditionalInformationForm")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In Normal mode the field is hidden when no form is linked.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_AdditionalInformationForm Is Nothing Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer capacity. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblEvent", "Capacity")>
    Public ReadOnly Property EventID_Capacity() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.Capacity
        End Get
    End Property
    Public ReadOnly Property EventID_Capacity_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_Capacity", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_Capacity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Capacity")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A capacity of 0 is hidden in Normal mode, and any other number is shown.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_Capacity = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Integer threshold. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblEvent", "Threshold")>
    Public ReadOnly Property EventID_Threshold() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.Threshold
        End Get
    End Property
    Public ReadOnly Property EventID_Threshold_Label() As String
        Get
            Dim tmpLabel As String = ""
            If UserGetLabelDsc("EventID_Threshold", tmpLabel) = False Then
                tmpLabel = XperiosLanguage.GetLanguageString("Threshold", "Threshold")
            End If
            Return tmpLabel
        End Get
    End Property
    Public ReadOnly Property EventID_Threshold_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Threshold")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' A threshold of 0 is hidden in Normal mode.
                        Case TortenixCoreEnums.ViewModeEnum.Normal : If EventID_Threshold = 0 Then Return False Else Return True
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Exposed as a raw Byte only, without the _Label and _Visible companions that the other fields
    ''' here have. In design mode the sample value is 1.
    ''' </summary>
    <VSEditor("tblEvent", "OverCapacityOption")>
    Public ReadOnly Property EventID_OverCapacityOption() As Byte
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Return EventID_EventLK?.OverCapacityOption
        End Get
    End Property

#End Region

End Class
