Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel
#Region "Lk tblAuditionTimeSlot AuditionTimeSlotLK - Audition_AuditionTimeSlot"
	
    ''' <summary>
    ''' Each field has a label that can be overridden per field key. When no override exists, the
    ''' label comes from the language lookup by column key, with the built-in English text passed
    ''' alongside. The key strings are literals, so renaming a property does not rename the key that
    ''' overrides use.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Audition_Label() As String
        Get
            Dim strRet As String = ""
            ' A label set under the field key wins. Only when UserGetLabelDsc reports none is the
            ' language string used.
            If Not Me.UserGetLabelDsc("AuditionTimeSlot_Audition", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' The audition field has no emptiness test, so by default it shows in every view mode,
    ''' including Add.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Audition_Visible() As Boolean
        Get
            ' Order of precedence: an explicit Hide or Show for this field key always wins. Only
            ' Notspecified falls through to the base rule below.
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        ' Both branches return True, so by default this field always shows and
                        ' ViewMode has no effect on it.
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value other than Hide, Show and Notspecified hides the
                ' field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblAuditionTimeSlot AuditionTimeSlotLK - SlotTime"

    <VSEditor("tblAuditionTimeSlot", "SlotTime")>
    Public ReadOnly Property AuditionTimeSlot_SlotTime() As Date
        Get
            ' Design mode returns a fixed sample without touching the lookup. The sample is a
            ' non-default date, so the Add-mode rule that hides default dates still shows the
            ' field in the designer.
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text under the current culture.
                Return CDate("01-Jan-2000")
            Else
                Dim viewModel As LKAuditionTimeSlotViewModel
                ' The lookup is read once into a local. The Nothing check and the value read then
                ' use the same instance even if the property returns something different on a
                ' later read.
                viewModel = AuditionTimeSlot_AuditionTimeSlotLK
                If ReferenceEquals(viewModel, Nothing) Then
                    ' For a Date return type, Nothing converts to Date.MinValue. Callers cannot
                    ' tell a missing slot from a slot that actually holds that value.
                    Return Nothing
                Else
                    Return viewModel.SlotTime
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_SlotTime_Formatted() As String
        Get
            Dim strRet As String = ""
            ' The override is looked up under the value property's key,
            ' "AuditionTimeSlot_SlotTime", not under a "_Formatted" key. A custom format
            ' registered for that key replaces the pattern below entirely.
            If Not Me.UserGetFormattedValue("AuditionTimeSlot_SlotTime", strRet) Then
                ' The fallback pattern gives a two-digit day, an abbreviated month name and a
                ' two-digit year, and drops the time of day. The month name comes from
                ' CurrentUICulture, not CurrentCulture, so it follows the UI language. With no
                ' slot linked the value is Date.MinValue, which renders as "01-Jan-01" under an
                ' English UI culture rather than as an empty string.
                strRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuditionTimeSlot_SlotTime)
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_SlotTime_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("AuditionTimeSlot_SlotTime", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_SlotTime_Visible() As Boolean
        Get
            ' The key here must stay "AuditionTimeSlot_SlotTime" to match the key used by the
            ' label and formatted-value overrides for the same field.
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Return Nothing in the Date getter yields Date.MinValue, not a null.
                            ' This test therefore compares against the default date. In Add mode
                            ' it hides the slot time both when no slot is linked and when the
                            ' linked slot holds that default value.
                            Return If(Me.AuditionTimeSlot_SlotTime = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Lk tblAuditionTimeSlot AuditionTimeSlotLK - AvailableSpaces"

    <VSEditor("tblAuditionTimeSlot", "AvailableSpaces")>
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is 1 rather than 0, so it does not look like the value a
                ' missing slot produces.
                Return 1
            Else
                Dim viewModel As LKAuditionTimeSlotViewModel
                viewModel = AuditionTimeSlot_AuditionTimeSlotLK
                If ReferenceEquals(viewModel, Nothing) Then
                    ' Nothing converts to 0 for a Byte, so a missing slot reads as zero available
                    ' spaces. Byte also limits the value to the range 0 to 255.
                    Return Nothing
                Else
                    Return viewModel.AvailableSpaces
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("AuditionTimeSlot_AvailableSpaces", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Unlike SlotTime and Duration, a zero count does not hide this field in Add mode.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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

#Region "Lk tblAuditionTimeSlot AuditionTimeSlotLK - AllocatedSpaces"

    <VSEditor("tblAuditionTimeSlot", "AllocatedSpaces")>
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim viewModel As LKAuditionTimeSlotViewModel
                viewModel = AuditionTimeSlot_AuditionTimeSlotLK
                If ReferenceEquals(viewModel, Nothing) Then
                    ' As with AvailableSpaces, a missing slot reads as 0 allocated spaces, within
                    ' the Byte range 0 to 255.
                    Return Nothing
                Else
                    Return viewModel.AllocatedSpaces
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("AuditionTimeSlot_AllocatedSpaces", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return strRet
        End Get
    End Property

    ''' <summary>
    ''' Zero allocated spaces, including the zero produced by a missing slot, still shows by
    ''' default.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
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

#Region "Lk tblAuditionTimeSlot AuditionTimeSlotLK - Duration"

    <VSEditor("tblAuditionTimeSlot", "Duration")>
    Public ReadOnly Property AuditionTimeSlot_Duration() As Integer
        Get
            ' The design-time sample of 1 is non-zero, so the Add-mode rule that hides a zero
            ' duration still shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim viewModel As LKAuditionTimeSlotViewModel
                viewModel = AuditionTimeSlot_AuditionTimeSlotLK
                If ReferenceEquals(viewModel, Nothing) Then
                    ' Nothing converts to 0 for an Integer return type, so a missing slot reads as
                    ' a zero duration.
                    Return Nothing
                Else
                    Return viewModel.Duration
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_Duration_Label() As String
        Get
            Dim strRet As String = ""
            If Not Me.UserGetLabelDsc("AuditionTimeSlot_Duration", strRet) Then
                strRet = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strRet
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_Duration_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Base visibility
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Add
                            ' Duration reads as 0 when no slot is linked. In Add mode, a real
                            ' duration of 0 is hidden exactly like a missing slot.
                            Return If(Me.AuditionTimeSlot_Duration = Nothing, False, True)
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

End Class
