' Exposes the fields of a consultation event record to a bound UI. Each field has a value property
' and companion Label, ToolTip and Visible properties, and some fields also have a Formatted
' property. Getters try a design-time sample first, then ItemModel, then
' LKConsultationEventViewModel.GetValue by field name, and otherwise return Nothing. Setters write
' only through ChangePropertyValue on ItemModel, raise notifications for the field and any
' companion derived from it, and report the old value to PropertyModified. Each companion first
' asks a user hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility,
' UserDefinedToolTip) and uses a language string or built-in default only when the hook supplies
' nothing.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.InteractionService

Partial Public Class ConsultationEventViewModel

#Region "FilterType - Attribute"

    <VSEditor("tblConsultationEvent", "FilterType")>
    Public Property FilterType As Byte?
        Get
            ' In design mode the sample value 1 is returned, so a designer shows the "Contact"
            ' text through FilterType_Formatted unless the formatting hook overrides it.
            If IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.FilterType
            End If
            ' When there is no ItemModel, the value is read by name from
            ' LKConsultationEventViewModel, so the string "FilterType" must match the field name
            ' that GetValue understands.
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of Byte?)("FilterType")
            ' For a Byte? this is a null value, which FilterType_Formatted turns into an empty
            ' string.
            Return Nothing
        End Get
        Set(ByVal value As Byte?)
            Dim objOldValue As Byte?
            ' A null value never reaches the model. Setting FilterType to Nothing leaves ItemModel
            ' unchanged, raises no notification and does not call PropertyModified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' receives the value as it was before the update.
                objOldValue = ItemModel.FilterType
                ' Only a True result from ChangePropertyValue raises notifications.
                ' FilterType_Formatted is notified as well because its text is derived from
                ' FilterType, and a bound display would otherwise keep the old text.
                If ChangePropertyValue(Of Byte)(ItemModel.FilterType, value) = True Then
                    RaisePropertyChanged("FilterType")
                    RaisePropertyChanged("FilterType_Formatted")
                End If
                ' This call sits outside the change check, so PropertyModified runs on every
                ' non-null set while an ItemModel exists, even when the value was unchanged.
                PropertyModified(Of Byte?)("FilterType", objOldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property FilterType_Formatted() As String
        Get
            Dim strFormattedValue As String = ""
            ' The hook can supply the display text. When it returns False, codes 1 to 8 map to
            ' fixed English names: FilterType 3 gives "Tuition" and 8 gives "Study". A null
            ' FilterType makes each comparison Nothing, which If treats as False, so null, 0 or 9
            ' all fall through to the empty string.
            If UserGetFormattedValue("FilterType", strFormattedValue) = False Then
                If FilterType = 1 Then
                    ' These option names are literal strings and are not looked up through
                    ' XperiosLanguage, unlike the label and tooltip defaults.
                    strFormattedValue = "Contact"
                ElseIf FilterType = 2 Then
                    strFormattedValue = "Pupil"
                ElseIf FilterType = 3 Then
                    strFormattedValue = "Tuition"
                ElseIf FilterType = 4 Then
                    strFormattedValue = "Group Membership"
                ElseIf FilterType = 5 Then
                    strFormattedValue = "Auditions"
                ElseIf FilterType = 6 Then
                    strFormattedValue = "Exams"
                ElseIf FilterType = 7 Then
                    strFormattedValue = "Events"
                ElseIf FilterType = 8 Then
                    strFormattedValue = "Study"
                Else
                    strFormattedValue = ""
                End If
            End If
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property FilterType_Label() As String
        Get
            Dim strLabel As String = ""
            ' The label hook wins when it returns True. Otherwise the language lookup uses key
            ' "FilterType", with "Filter Type" as the fallback text.
            If UserGetLabelDsc("FilterType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("FilterType", "Filter Type")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property FilterType_Visible() As Boolean
        Get
            ' Hide gives False and Show gives True. Notspecified gives True in both branches, so
            ' the field is shown whatever the ViewMode. Any other enum value hides it.
            Select Case UserCodeCheckVisibility("FilterType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each filter option has its own visibility property. It asks the hook with a key built from
    ''' "FilterType_" and a short option name, and defaults to visible when nothing is specified.
    ''' </summary>
    Public ReadOnly Property FilterType_Contact_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Contact")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterType_Pupil_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Pupil")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterType_Tuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Tuition")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key here is "FilterType_Group", not the "Group Membership" text shown by
    ''' FilterType_Formatted, so hook code must use this shorter key.
    ''' </summary>
    Public ReadOnly Property FilterType_Group_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Group")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key is the singular "FilterType_Audition", while the formatted text for code 5 is
    ''' "Auditions".
    ''' </summary>
    Public ReadOnly Property FilterType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Audition")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterType_Exams_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Exams")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterType_Events_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Events")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterType_Study_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FilterType_Study")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FilterType_ToolTip() As String
        Get
            ' In VB, string = "" is also True for Nothing, so the language default is used whether
            ' the hook returns Nothing or an empty string.
            Dim strToolTip = UserDefinedToolTip("FilterType")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("FilterType_ToolTip", "Enter Filter Type")
            Return strToolTip
        End Get
    End Property

#End Region

#Region "FromDate - Attribute"

    <VSEditor("tblConsultationEvent", "FromDate")>
    Public Property FromDate As Date
        Get
            ' The sample string is converted to a Date by VB's implicit string-to-date conversion
            ' before being returned.
            If IsDesignMode = True Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                Return ItemModel.FromDate
            End If
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of Date)("FromDate")
            ' Nothing for a Date is the default Date.MinValue. FromDate_Visible treats that value
            ' as "no date".
            Return Nothing
        End Get
        Set(ByVal value As Date)
            Dim objOldValue As Date
            ' Date is a value type and has no null check. Every set made while an ItemModel exists
            ' goes to ChangePropertyValue and then to PropertyModified.
            If ItemModel IsNot Nothing Then
                objOldValue = ItemModel.FromDate
                If ChangePropertyValue(ItemModel.FromDate, value) = True Then
                    RaisePropertyChanged("FromDate")
                    ' FromDate_Formatted is notified because its text is rebuilt from FromDate.
                    ' FromDate_Visible also depends on FromDate but is not raised here.
                    RaisePropertyChanged("FromDate_Formatted")
                End If
                PropertyModified(Of Date)("FromDate", objOldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Dim strFormattedValue As String = ""
            ' Without a hook value, the date uses the pattern dd-MMM-yy under CurrentUICulture.
            ' Day and year are two digits, and the month abbreviation follows the UI language. An
            ' unset date still formats as Date.MinValue rather than as an empty string.
            If UserGetFormattedValue("FromDate", strFormattedValue) = False Then strFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property FromDate_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("FromDate", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property FromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Details view, a FromDate equal to Nothing (Date.MinValue) is hidden. In
                    ' any other view mode the field is always shown.
                    If ViewMode = ViewModeEnum.Details Then
                        If FromDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromDate_ToolTip() As String
        Get
            Dim strToolTip = UserDefinedToolTip("FromDate")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("FromDate_ToolTip", "Enter From Date")
            Return strToolTip
        End Get
    End Property

#End Region

#Region "GapDuration - Attribute"

    <VSEditor("tblConsultationEvent", "GapDuration")>
    Public Property GapDuration As Integer
        Get
            If IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.GapDuration
            End If
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of Integer)("GapDuration")
            ' Nothing for an Integer is 0, so an unresolved GapDuration reads as zero.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            Dim objOldValue As Integer
            If ItemModel IsNot Nothing Then
                objOldValue = ItemModel.GapDuration
                ' GapDuration has no Formatted companion, so only the property itself is notified.
                If ChangePropertyValue(ItemModel.GapDuration, value) = True Then
                    RaisePropertyChanged("GapDuration")
                End If
                PropertyModified(Of Integer)("GapDuration", objOldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property GapDuration_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("GapDuration", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("GapDuration", "Gap Duration")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property GapDuration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GapDuration")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' GapDuration = Nothing compares against 0. In Details view a gap of 0 is
                        ' therefore hidden, while a gap of 15 is shown.
                        If GapDuration = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GapDuration_ToolTip() As String
        Get
            Dim strToolTip = UserDefinedToolTip("GapDuration")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("GapDuration_ToolTip", "Enter Gap Duration")
            Return strToolTip
        End Get
    End Property

#End Region

#Region "NotificationFrequency - Attribute"

    <VSEditor("tblConsultationEvent", "NotificationFrequency")>
    Public Property NotificationFrequency As Byte
        Get
            If IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.NotificationFrequency
            End If
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of Byte)("NotificationFrequency")
            ' Nothing converts to 0 for a Byte, so an unresolved NotificationFrequency reads as
            ' zero.
            Return Nothing
        End Get
        Set(ByVal value As Byte)
            Dim objOldValue As Byte
            If ItemModel IsNot Nothing Then
                objOldValue = ItemModel.NotificationFrequency
                If ChangePropertyValue(ItemModel.NotificationFrequency, value) = True Then
                    RaisePropertyChanged("NotificationFrequency")
                End If
                PropertyModified(Of Byte)("NotificationFrequency", objOldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property NotificationFrequency_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("NotificationFrequency", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("NotificationFrequency", "Notification Frequency")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property NotificationFrequency_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("NotificationFrequency")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' NotificationFrequency is visible in every view mode unless the hook says
                    ' Hide. A value of 0 is still shown, unlike GapDuration.
                    If ViewMode = ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property NotificationFrequency_ToolTip() As String
        Get
            Dim strToolTip = UserDefinedToolTip("NotificationFrequency")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("NotificationFrequency_ToolTip", "Enter Notification Frequency")
            Return strToolTip
        End Get
    End Property

#End Region

#Region "ServiceType - Attribute"

    <VSEditor("tblConsultationEvent", "ServiceType", MaxLength:=10)>
    Public Property ServiceType As String
        Get
            ' The design-time sample is a placeholder string, so layouts can show text in the
            ' ServiceType field.
            If IsDesignMode = True Then Return "(ServiceType Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            End If
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of String)("ServiceType")
            ' Unlike the numeric fields, this returns a real null reference. ServiceType_Visible's
            ' = "" test treats that null the same as an empty string.
            Return Nothing
        End Get
        Set(ByVal value As String)
            Dim objOldValue As String
            ' This parses as (value Is Nothing) = False. A null value is ignored entirely, while
            ' an empty string is accepted and written.
            If value Is Nothing = False AndAlso ItemModel IsNot Nothing Then
                objOldValue = ItemModel.ServiceType
                If ChangePropertyValue(ItemModel.ServiceType, value) = True Then
                    RaisePropertyChanged("ServiceType")
                    ' ServiceType_Visible is notified alongside ServiceType because in Details
                    ' view its result depends on whether ServiceType is empty.
                    RaisePropertyChanged("ServiceType_Visible")
                End If
                PropertyModified(Of String)("ServiceType", objOldValue)
            End If
        End Set
    End Property


    Public ReadOnly Property ServiceType_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ServiceType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' Comparing with = "" is True for both Nothing and "". A missing service
                        ' type and a blank one are therefore both hidden in Details view.
                        If ServiceType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip() As String
        Get
            Dim strToolTip = UserDefinedToolTip("ServiceType")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            Return strToolTip
        End Get
    End Property

#End Region

#Region "TimeSlotDuration - Attribute"

    <VSEditor("tblConsultationEvent", "TimeSlotDuration")>
    Public Property TimeSlotDuration As Integer
        Get
            If IsDesignMode = True Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.TimeSlotDuration
            End If
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of Integer)("TimeSlotDuration")
            ' An unresolved TimeSlotDuration reads as 0 through Integer's default.
            Return Nothing
        End Get
        Set(ByVal value As Integer)
            Dim objOldValue As Integer
            If ItemModel IsNot Nothing Then
                objOldValue = ItemModel.TimeSlotDuration
                ' Only TimeSlotDuration is notified. The setter does not raise
                ' TimeSlotDuration_Visible, even though that property reads this value.
                If ChangePropertyValue(ItemModel.TimeSlotDuration, value) = True Then
                    RaisePropertyChanged("TimeSlotDuration")
                End If
                PropertyModified(Of Integer)("TimeSlotDuration", objOldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property TimeSlotDuration_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("TimeSlotDuration", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("TimeSlotDuration", "Time Slot Duration")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property TimeSlotDuration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TimeSlotDuration")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' A slot duration of 0 counts as unset and is hidden in Details view. Any
                        ' non-zero value, including a negative one, is shown.
                        If TimeSlotDuration = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TimeSlotDuration_ToolTip() As String
        Get
            Dim strToolTip = UserDefinedToolTip("TimeSlotDuration")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("TimeSlotDuration_ToolTip", "Enter Time Slot Duration")
            Return strToolTip
        End Get
    End Property

#End Region

#Region "ToDate - Attribute"

    <VSEditor("tblConsultationEvent", "ToDate")>
    Public Property ToDate As Date
        Get
            If IsDesignMode = True Then Return "01-Jan-2000"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ToDate
            End If
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of Date)("ToDate")
            ' Returns Date.MinValue when neither ItemModel nor LKConsultationEventViewModel is
            ' available.
            Return Nothing
        End Get
        Set(ByVal value As Date)
            Dim objOldValue As Date
            If ItemModel IsNot Nothing Then
                objOldValue = ItemModel.ToDate
                If ChangePropertyValue(ItemModel.ToDate, value) = True Then
                    RaisePropertyChanged("ToDate")
                    ' ToDate_Formatted is notified because it is rebuilt from ToDate with the same
                    ' dd-MMM-yy pattern used for FromDate.
                    RaisePropertyChanged("ToDate_Formatted")
                End If
                PropertyModified(Of Date)("ToDate", objOldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property ToDate_Formatted() As String
        Get
            Dim strFormattedValue As String = ""
            If UserGetFormattedValue("ToDate", strFormattedValue) = False Then strFormattedValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            Return strFormattedValue
        End Get
    End Property

    Public ReadOnly Property ToDate_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ToDate", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ToDate", "To Date")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property ToDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToDate")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Details Then
                        ' Like FromDate, an unset ToDate (Date.MinValue) is hidden in Details view
                        ' and shown in other modes.
                        If ToDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToDate_ToolTip() As String
        Get
            Dim strToolTip = UserDefinedToolTip("ToDate")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("ToDate_ToolTip", "Enter To Date")
            Return strToolTip
        End Get
    End Property

#End Region

#Region "Virtual - Attribute"

    <VSEditor("tblConsultationEvent", "Virtual")>
    Public Property Virtual As Boolean
        Get
            ' In design mode, Nothing converts to False, so designers see the option unchecked.
            If IsDesignMode = True Then Return Nothing
            If ItemModel IsNot Nothing Then
                Return ItemModel.Virtual
            End If
            If LKConsultationEventViewModel IsNot Nothing Then Return LKConsultationEventViewModel.GetValue(Of Boolean)("Virtual")
            Return Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim objOldValue As Boolean
            If ItemModel IsNot Nothing Then
                objOldValue = ItemModel.Virtual
                ' Boolean has no null case, so any set made while an ItemModel exists is passed to
                ' ChangePropertyValue.
                If ChangePropertyValue(ItemModel.Virtual, value) = True Then
                    RaisePropertyChanged("Virtual")
                End If
                PropertyModified(Of Boolean)("Virtual", objOldValue)
            End If
        End Set
    End Property

    Public ReadOnly Property Virtual_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Virtual", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Virtual", "Virtual")
            End If
            Return strLabel
        End Get
    End Property


    Public ReadOnly Property Virtual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Virtual")
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Virtual is always visible unless the hook says Hide. A False value is not
                    ' treated as empty.
                    If ViewMode = ViewModeEnum.Details Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Virtual_ToolTip() As String
        Get
            Dim strToolTip = UserDefinedToolTip("Virtual")
            If strToolTip = "" Then strToolTip = XperiosLanguage.GetLanguageString("Virtual_ToolTip", "Enter Virtual")
            Return strToolTip
        End Get
    End Property

#End Region

    Public ReadOnly Property AbbrvDsc As String
        Get
            ' The abbreviation comes from GetAbbrv first. If that is empty and there is no
            ' LKViewModel, it is derived from DisplayName with CoreFunctions.GetAbbreviation.
            ' Otherwise it is delegated to LKViewModel.AbbrvDsc, so a linked view model decides
            ' both this value and the display name.
            If IsDesignMode = True Then Return "AB"
            Dim strAbbrv As String = GetAbbrv()
            If strAbbrv = "" Then
                If LKViewModel Is Nothing Then
                    strAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    strAbbrv = LKViewModel.AbbrvDsc
                End If
            End If
            Return strAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName takes priority. Without it, the name is ConsultationEventDsc with
            ' null mapped to "". A record with no description then shows "Adding New Record" only
            ' while ItemModel reports IsAdded.
            Dim strDisplayName As String = GetDisplayName()
            If strDisplayName = "" Then
                If LKViewModel Is Nothing Then
                    strDisplayName = If(ConsultationEventDsc Is Nothing, "", ConsultationEventDsc)
                    ' If ItemModel is Nothing, ?. yields a null Boolean that If treats as False.
                    ' In that case the display name stays empty instead of throwing.
                    If strDisplayName = "" AndAlso ItemModel?.IsAdded Then strDisplayName = "Adding New Record"
                Else
                    strDisplayName = LKViewModel.DisplayName
                End If
            End If
            Return strDisplayName

        End Get
    End Property

    ''' <summary>
    ''' This child collection holds the service type rows. It must be assigned before
    ''' CurrentConsultationEventServiceTypeViewModel is read or set, because both accessors
    ''' dereference it.
    ''' </summary>
    Public Property ConsultationEventServiceTypeViewModelCollection As ConsultationEventServiceTypeViewModelCollection

    Public Property CurrentConsultationEventServiceTypeViewModel As ConsultationEventServiceTypeViewModel
        Get
            ' The current row is stored in the collection's CurrentListViewModel rather than in
            ' this class, so the collection and this property always agree.
            Return ConsultationEventServiceTypeViewModelCollection.CurrentListViewModel
        End Get
        Set(ByVal value As ConsultationEventServiceTypeViewModel)
            ' The notification is raised only when ChangePropertyValue reports that
            ' CurrentListViewModel actually changed to the new row.
            If ChangePropertyValue(ConsultationEventServiceTypeViewModelCollection.CurrentListViewModel, value, "") = True Then
                RaisePropertyChanged("CurrentConsultationEventServiceTypeViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is an auto-implemented property, so assigning a new session collection raises no
    ''' property change notification.
    ''' </summary>
    Public Property ConsultationEventSessionViewModelCollection As ConsultationEventSessionViewModelCollection

End Class
