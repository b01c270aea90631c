' Exposes the fields of a delegate's linked event record as read-only view-model properties,
' grouped per field into a value, a caption, sometimes a currency text, and a visibility flag.
' Each value getter here returns a fixed placeholder when Bootstrapper reports design mode, and
' otherwise reads through EventID_EventLK with a null-conditional access. Captions, formatted text
' and visibility first ask the class's user hooks (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility), keyed by the property's name as a string, and use built-in defaults
' only when the hook declines. In Insert view mode many visibility flags also read their value
' getter and hide a field that is empty, Nothing or zero, so those flags depend on the value
' properties in the same region.
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel
#Region "Properties Mapped to Parent Foreign Key Object"
#Region "EventID_Frequency"
    ''' <summary>
    ''' Caption for the frequency field. xRet starts as an empty string and goes to UserGetLabelDsc
    ''' with the key "EventID_Frequency"; when that call returns True, whatever xRet holds
    ''' afterwards is returned unchanged. Every _Label property below follows this same two-step
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_Frequency", xRet) = False) Then
                ' Reached only when the hook returned False, so the caption comes from
                ' XperiosLanguage using the "Frequency" key and the English text beside it.
                xRet = XperiosLanguage.GetLanguageString("Frequency", "Frequency")
            End If
            Return xRet
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two stages. UserCodeCheckVisibility gets first say, and its Hide
    ''' and Show results map straight to False and True. Only NotHandled reaches the built-in rule
    ''' below. A result matching none of the three cases leaves the Select without a Return, and the
    ''' getter then yields False, the Boolean default.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Frequency")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' The emptiness test applies only while inserting; in every other view mode
                    ' NotHandled simply shows the field.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' VB's string = treats Nothing and "" as equal, so a frequency that is
                        ' either one hides the field during insert. For example, "" in Insert mode
                        ' gives False, while the same "" in any other mode gives True.
                        If EventID_Frequency = "" Then Return False
                    End If
                    ' Reached outside Insert mode, or in Insert mode once a frequency value is
                    ' present.
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Frequency_BiWeekly"
    ''' <summary>
    ''' The frequency sub-option flags (bi-weekly, daily, monthly, termly and weekly) have no value
    ''' test at all. NotHandled returns True, so only the user hook can hide them, and the view mode
    ''' plays no part.
    ''' </summary>
    Public ReadOnly Property EventID_Frequency_BiWeekly_Visible As Boolean
        Get
            ' The string passed here is the only thing that tells the hook which field is being
            ' asked about.
            Select Case Me.UserCodeCheckVisibility("EventID_Frequency_BiWeekly")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Frequency_Daily"
    Public ReadOnly Property EventID_Frequency_Daily_Visible As Boolean
        Get
            ' Same three-way outcome as the bi-weekly flag; only the key given to the hook
            ' differs.
            Select Case Me.UserCodeCheckVisibility("EventID_Frequency_Daily")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Frequency_Monthly"
    Public ReadOnly Property EventID_Frequency_Monthly_Visible As Boolean
        Get
            ' Same pattern as the other sub-options: Hide gives False, and both Show and
            ' NotHandled give True.
            Select Case Me.UserCodeCheckVisibility("EventID_Frequency_Monthly")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Frequency_Termly"
    Public ReadOnly Property EventID_Frequency_Termly_Visible As Boolean
        Get
            ' The termly flag follows the same rule, so without a hook result of Hide it is always
            ' shown.
            Select Case Me.UserCodeCheckVisibility("EventID_Frequency_Termly")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Frequency_Weekly"
    Public ReadOnly Property EventID_Frequency_Weekly_Visible As Boolean
        Get
            ' The weekly flag likewise ignores view mode and value.
            Select Case Me.UserCodeCheckVisibility("EventID_Frequency_Weekly")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_FullDsc"
    ''' <summary>
    ''' The attribute ties this property to the FullDsc column of tblEvent, with a MaxLength of
    ''' 10000, the same limit used by the other free-text fields here.
    ''' </summary>
    <Core.VSEditor("tblEvent", "FullDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_FullDsc As String
        Get
            ' In design mode there is no loaded event, so a readable placeholder is returned. It
            ' is non-empty, so the Insert-mode test in EventID_FullDsc_Visible never hides the
            ' field there.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(FullDsc Value)"
            Else
                ' When EventID_EventLK is Nothing, ?. returns Nothing instead of throwing. The
                ' description is then Nothing, which the Insert-mode visibility test treats as
                ' empty.
                Return EventID_EventLK?.FullDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_FullDsc_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_FullDsc", xRet) = False) Then
                ' The fallback caption text is "Full" rather than the key's own wording, and a
                ' hook-supplied caption replaces it.
                xRet = XperiosLanguage.GetLanguageString("FullDsc", "Full")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_FullDsc_Visible As Boolean
        Get
            ' Visibility resolves in the same order as the frequency flag: the hook first, then
            ' the Insert-mode emptiness rule.
            Select Case Me.UserCodeCheckVisibility("EventID_FullDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Hidden while inserting when the description is Nothing or "". A lookup
                        ' whose FullDsc is any non-empty text, such as "Intro", keeps the field
                        ' visible.
                        If EventID_FullDsc = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Audience"
    <Core.VSEditor("tblEvent", "Audience", MaxLength:=10000)>
    Public ReadOnly Property EventID_Audience As String
        Get
            ' The placeholder is non-empty, so design-time layouts always show the audience field.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Audience Value)"
            Else
                ' This is Nothing when no event lookup object is loaded.
                Return EventID_EventLK?.Audience
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Audience_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_Audience", xRet) = False) Then
                ' This is the language fallback, used only when the hook supplies no caption.
                xRet = XperiosLanguage.GetLanguageString("Audience", "Audience")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_Audience_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Audience")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Hides an audience that is Nothing or "" during insert, by the same
                        ' string rule as the description.
                        If EventID_Audience = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_ActivitySection"
    ''' <summary>
    ''' Nullable Guid field mapped to the ActivitySection column of tblEvent.
    ''' </summary>
    <Core.VSEditor("tblEvent", "ActivitySection")>
    Public ReadOnly Property EventID_ActivitySection As Guid?
        Get
            ' The placeholder is a concrete Guid, so the Guid? result is not Nothing in design
            ' mode.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when EventID_EventLK is Nothing.
                Return EventID_EventLK?.ActivitySection
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ActivitySection_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_ActivitySection", xRet) = False) Then
                ' The fallback caption separates the words, "Activity Section", while the key does
                ' not.
                xRet = XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_ActivitySection_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ActivitySection")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Guid? fields test Is Nothing instead of comparing with "". Any assigned
                        ' Guid keeps the field visible during insert, and only a missing value
                        ' hides it.
                        If EventID_ActivitySection Is Nothing Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_ActivityLevel"
    <Core.VSEditor("tblEvent", "ActivityLevel")>
    Public ReadOnly Property EventID_ActivityLevel As Guid?
        Get
            ' As with the activity section, design mode yields a non-Nothing Guid.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the event lookup object is absent.
                Return EventID_EventLK?.ActivityLevel
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ActivityLevel_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_ActivityLevel", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_ActivityLevel_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ActivityLevel")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' The same Is Nothing rule as the activity section applies to this
                        ' nullable Guid.
                        If EventID_ActivityLevel Is Nothing Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_EventCode"
    ''' <summary>
    ''' MaxLength here is 30, far below the 10000 of the free-text fields.
    ''' </summary>
    <Core.VSEditor("tblEvent", "EventCode", MaxLength:=30)>
    Public ReadOnly Property EventID_EventCode As String
        Get
            ' The non-empty placeholder keeps the event code visible at design time.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(EventCode Value)"
            Else
                ' Nothing when no event lookup object is loaded.
                Return EventID_EventLK?.EventCode
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_EventCode_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_EventCode", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("EventCode", "Event Code")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_EventCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EventCode")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' An event code that is Nothing or "" is hidden while inserting.
                        If EventID_EventCode = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_MinimumRequirements"
    <Core.VSEditor("tblEvent", "MinimumRequirements", MaxLength:=10000)>
    Public ReadOnly Property EventID_MinimumRequirements As String
        Get
            ' This is the design-time placeholder text.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(MinimumRequirements Value)"
            Else
                ' Nothing when EventID_EventLK is Nothing, which the visibility rule below counts
                ' as empty.
                Return EventID_EventLK?.MinimumRequirements
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_MinimumRequirements_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_MinimumRequirements", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_MinimumRequirements_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_MinimumRequirements")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Hidden during insert when the requirements text is Nothing or "".
                        If EventID_MinimumRequirements = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Instructions"
    <Core.VSEditor("tblEvent", "Instructions", MaxLength:=10000)>
    Public ReadOnly Property EventID_Instructions As String
        Get
            ' This is the design-time placeholder text.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "(Instructions Value)"
            Else
                ' Nothing when the event lookup object is absent.
                Return EventID_EventLK?.Instructions
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Instructions_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_Instructions", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("Instructions", "Instructions")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_Instructions_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Instructions")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Instructions follow the same Insert-mode emptiness rule as the other
                        ' string fields.
                        If EventID_Instructions = "" Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_AgeFrom"
    ''' <summary>
    ''' Byte field mapped to the AgeFrom column of tblEvent.
    ''' </summary>
    <Core.VSEditor("tblEvent", "AgeFrom")>
    Public ReadOnly Property EventID_AgeFrom As Byte
        Get
            ' Design mode returns 1 as a sample age.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to the Byte return type on the way out.
                Return EventID_EventLK?.AgeFrom
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_AgeFrom_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_AgeFrom", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_AgeFrom_Visible As Boolean
        Get
            ' The hook still decides first. Unlike the string, Guid? and Decimal fields, there is
            ' no emptiness test afterwards.
            Select Case Me.UserCodeCheckVisibility("EventID_AgeFrom")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' The Insert branch holds no statements, so NotHandled yields True in every
                    ' view mode, even for an age of 0.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_AgeTo"
    <Core.VSEditor("tblEvent", "AgeTo")>
    Public ReadOnly Property EventID_AgeTo As Byte
        Get
            ' Design mode returns 1 as a sample age.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The result is converted to Byte, the same as for AgeFrom.
                Return EventID_EventLK?.AgeTo
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_AgeTo_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_AgeTo", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("AgeTo", "Age To")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_AgeTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_AgeTo")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' As with AgeFrom, the Insert branch is empty, so an AgeTo of 0 stays visible.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_ServiceType"
    ''' <summary>
    ''' Non-nullable Guid field, unlike the nullable Guid fields in this file.
    ''' </summary>
    <Core.VSEditor("tblEvent", "ServiceType")>
    Public ReadOnly Property EventID_ServiceType As Guid
        Get
            ' This is the design-time placeholder Guid.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional result is converted to the non-nullable Guid return type.
                Return EventID_EventLK?.ServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_ServiceType_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_ServiceType", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_ServiceType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ServiceType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    ' The service type has no Insert-mode test, so NotHandled always shows it.
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Cost"
    ''' <summary>
    ''' Decimal field mapped to the Cost column of tblEvent.
    ''' </summary>
    <Core.VSEditor("tblEvent", "Cost")>
    Public ReadOnly Property EventID_Cost As Decimal
        Get
            ' Design mode returns 1, which is nonzero and therefore keeps the field visible there.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to the Decimal return type.
                Return EventID_EventLK?.Cost
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the cost. UserGetFormattedValue may supply it through xRet. When that call
    ''' returns False, the {0:c} format renders EventID_Cost as currency in the current culture, so
    ''' 12.5 becomes 12.50 with that culture's symbol and placement.
    ''' </summary>
    Public ReadOnly Property EventID_Cost_Formatted As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetFormattedValue("EventID_Cost", xRet) = False) Then
                ' The value is read through EventID_Cost, so design mode formats the placeholder
                ' 1.
                xRet = String.Format("{0:c}", Me.EventID_Cost)
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_Cost", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_Cost_Visible As Boolean
        Get
            ' The hook decides first, and only NotHandled reaches the zero test.
            Select Case Me.UserCodeCheckVisibility("EventID_Cost")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Cost uses 0 as its empty marker, so an event costing exactly 0 is hidden
                        ' while inserting; 0.01 is enough to show it.
                        If EventID_Cost = 0 Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Deposit"
    <Core.VSEditor("tblEvent", "Deposit")>
    Public ReadOnly Property EventID_Deposit As Decimal
        Get
            ' Design mode returns 1 as a nonzero sample amount.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to the Decimal return type.
                Return EventID_EventLK?.Deposit
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the deposit: the hook's result when it returns True, otherwise the {0:c}
    ''' format of EventID_Deposit in the current culture.
    ''' </summary>
    Public ReadOnly Property EventID_Deposit_Formatted As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetFormattedValue("EventID_Deposit", xRet) = False) Then
                xRet = String.Format("{0:c}", Me.EventID_Deposit)
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_Deposit", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("Deposit", "Deposit")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_Deposit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Deposit")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' A deposit of exactly 0 is hidden during insert, the same rule as Cost.
                        If EventID_Deposit = 0 Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_LeadDelegateCost"
    <Core.VSEditor("tblEvent", "LeadDelegateCost")>
    Public ReadOnly Property EventID_LeadDelegateCost As Decimal
        Get
            ' Design mode returns 1 as a nonzero sample amount.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to the Decimal return type.
                Return EventID_EventLK?.LeadDelegateCost
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook may supply the formatted text first; otherwise the value is formatted as currency
    ''' in the current culture.
    ''' </summary>
    Public ReadOnly Property EventID_LeadDelegateCost_Formatted As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetFormattedValue("EventID_LeadDelegateCost", xRet) = False) Then
                xRet = String.Format("{0:c}", Me.EventID_LeadDelegateCost)
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_LeadDelegateCost_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_LeadDelegateCost", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_LeadDelegateCost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_LeadDelegateCost")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Zero hides the lead delegate cost while inserting, and any other amount,
                        ' positive or negative, shows it.
                        If EventID_LeadDelegateCost = 0 Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_AdditionalInformationForm"
    <Core.VSEditor("tblEvent", "AdditionalInformationForm")>
    Public ReadOnly Property EventID_AdditionalInformationForm As Guid?
        Get
            ' The design-mode placeholder is a concrete Guid, so the form reference is not Nothing
            ' there.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return New Guid("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when EventID_EventLK is Nothing, which hides the field during insert.
                Return EventID_EventLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_AdditionalInformationForm_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_AdditionalInformationForm", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_AdditionalInformationForm")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' Nullable Guid rule: hidden only when no form is set and the view is in
                        ' Insert mode.
                        If EventID_AdditionalInformationForm Is Nothing Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Capacity"
    ''' <summary>
    ''' Integer field mapped to the Capacity column of tblEvent.
    ''' </summary>
    <Core.VSEditor("tblEvent", "Capacity")>
    Public ReadOnly Property EventID_Capacity As Integer
        Get
            ' Design mode returns 1, a nonzero sample capacity.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to the Integer return type.
                Return EventID_EventLK?.Capacity
            End If
        End Get
    End Property

    Public ReadOnly Property EventID_Capacity_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_Capacity", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return xRet
        End Get
    End Property

    Public ReadOnly Property EventID_Capacity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Capacity")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotHandled
                    If Me.ViewMode = Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Insert Then
                        ' A capacity of 0 hides the field during insert, while design mode's
                        ' placeholder of 1 keeps it visible.
                        If EventID_Capacity = 0 Then Return False
                    End If
                    Return True
            End Select
        End Get
    End Property
#End Region

#Region "EventID_Threshold"
    <Core.VSEditor("tblEvent", "Threshold")>
    Public ReadOnly Property EventID_Threshold As Integer
        Get
            ' Design mode returns 1 as a sample threshold.
            If Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to the Integer return type.
                Return EventID_EventLK?.Threshold
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the threshold, resolved by the same hook-then-language lookup as the other
    ''' labels.
    ''' </summary>
    Public ReadOnly Property EventID_Threshold_Label As String
        Get
            Dim xRet As String = ""
            If (Me.UserGetLabelDsc("EventID_Threshold", xRet) = False) Then
                xRet = XperiosLanguage.GetLanguageString("Threshold", "Threshold")
            End If
            Return xRet
        End Get
    End Property

#End Region
#End Region

#Region "Properties Mapped to Self Object"
#End Region

End Class
