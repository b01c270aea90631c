' Exposes the configuration record's on/off flags, contact strings, pupil description and e-mail
' template ids as bindable view-model properties, each with companion label, visibility and
' tooltip properties. Reads follow a fixed fallback chain: a design-mode placeholder first, then
' the loaded ItemModel, then LKConfigurationViewModel looked up by a string key, then a default.
' Writes go straight into ItemModel through ChangePropertyValue, raise change notification only
' when that call reports a change, and pass the pre-change value to PropertyModified. Label,
' visibility and tooltip lookups each ask a user-level override first (UserGetLabelDsc,
' UserCodeCheckVisibility, UserDefinedToolTip) and fall back to built-in text or ViewMode rules
' only when that override gives nothing. Each property's key string equals its own name and is
' repeated in every call, so a rename must update all of those strings together.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models


Partial Public Class ConfigurationViewModel
    Inherits RecordCardBaseViewModel(Of ConfigurationModel)


#Region "Properties UseBursary"
    ''' <summary>
    ''' Binds UseBursary to the UseBursary column of tblConfiguration; the getter never reaches
    ''' LKConfigurationViewModel while a record is loaded, because ItemModel wins whenever it is not
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseBursary")>
    Property UseBursary As Boolean
        Get
            ' Design mode short-circuits before anything else, so a designer surface never
            ' dereferences ItemModel or LKConfigurationViewModel.
            If Bootstrapper.isDesignMode Then Return False
            If (ItemModel IsNot Nothing) Then Return ItemModel.UseBursary
            ' With no record loaded the value comes from LKConfigurationViewModel under the key
            ' "UseBursary"; when both sources are Nothing the getter yields False.
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Boolean)("UseBursary")
            Return False
        End Get
        Set(value As Boolean)
            ' Precondition: ItemModel must be loaded, since the setter reads and writes it
            ' directly. oldValue is captured before ChangePropertyValue runs so PropertyModified
            ' receives the value from before the change.
            Dim oldValue = ItemModel.UseBursary
            ' Notification depends on ChangePropertyValue's result; for example, setting True over
            ' an existing True raises no PropertyChanged.
            If (ChangePropertyValue(ItemModel.UseBursary, value, "UseBursary")) Then
                RaisePropertyChanged("UseBursary")
            End If
            ' PropertyModified runs on every assignment, including ones that ChangePropertyValue
            ' reported as unchanged, always with the captured old value and True.
            PropertyModified(Of Boolean)("UseBursary",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property UseBursary_Label As String
        Get
            Dim tmpDesc As String = ""
            ' A label from UserGetLabelDsc takes priority; only when that call returns False is
            ' tmpDesc replaced by the text resolved from key "UseBursary", with "Use Bursary" as
            ' the default.
            If Not UserGetLabelDsc("UseBursary", tmpDesc) Then
                tmpDesc = EnsembleViewModel.GetTextString("UseBursary", "Use Bursary")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property UseBursary_Visible As Boolean
        Get
            ' Hide maps to False, Show to True and any unlisted result to False; only
            ' ControlReturnValue consults ViewMode.
            Select Case UserCodeCheckVisibility("UseBursary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    ' For this flag both ViewMode branches return True, so under
                    ' ControlReturnValue the field is visible in read-only and editing modes
                    ' alike.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property UseBursary_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("UseBursary")
            ' VB's = operator treats Nothing as equal to "", so a Nothing or empty user tooltip is
            ' replaced with "Enter UseBursary".
            If (tmp = "") Then
                tmp = "Enter UseBursary"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties UseFSM"
    ''' <summary>
    ''' Same read and write chain as UseBursary, keyed "UseFSM"; the attribute, the lookup key,
    ''' ChangePropertyValue, RaisePropertyChanged and PropertyModified all use this one literal and
    ''' must agree.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseFSM")>
    Property UseFSM As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If (ItemModel IsNot Nothing) Then Return ItemModel.UseFSM
            ' Fallback lookup for when no record is loaded; a key mismatch here would surface only
            ' in that case, since a loaded ItemModel is returned first.
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Boolean)("UseFSM")
            Return False
        End Get
        Set(value As Boolean)
            ' Like the other setters, this reads ItemModel.UseFSM before the change so the
            ' modification record shows the previous flag.
            Dim oldValue = ItemModel.UseFSM
            If (ChangePropertyValue(ItemModel.UseFSM, value, "UseFSM")) Then
                RaisePropertyChanged("UseFSM")
            End If
            PropertyModified(Of Boolean)("UseFSM",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property UseFSM_Label As String
        Get
            Dim tmpDesc As String = ""
            ' Default label text is "Use FSM" when no user label exists.
            If Not UserGetLabelDsc("UseFSM", tmpDesc) Then
                tmpDesc = EnsembleViewModel.GetTextString("UseFSM", "Use FSM")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property UseFSM_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseFSM")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    ' Under ControlReturnValue the flag stays visible in every view mode; only a
                    ' Hide or unlisted override result hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property UseFSM_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("UseFSM")
            ' Nothing or empty user tooltip falls back to "Enter UseFSM".
            If (tmp = "") Then
                tmp = "Enter UseFSM"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties UseLAC"
    ''' <summary>
    ''' UseLAC follows the same pattern, mapped to the UseLAC column of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseLAC")>
    Property UseLAC As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If (ItemModel IsNot Nothing) Then Return ItemModel.UseLAC
            ' Lookup key "UseLAC"; returns False when neither ItemModel nor
            ' LKConfigurationViewModel is available.
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Boolean)("UseLAC")
            Return False
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.UseLAC
            ' When ChangePropertyValue reports no change, PropertyChanged is skipped but
            ' PropertyModified below still runs.
            If (ChangePropertyValue(ItemModel.UseLAC, value, "UseLAC")) Then
                RaisePropertyChanged("UseLAC")
            End If
            PropertyModified(Of Boolean)("UseLAC",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property UseLAC_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("UseLAC", tmpDesc) Then
                ' Default label "Use LAC" is used only if UserGetLabelDsc returns False.
                tmpDesc = EnsembleViewModel.GetTextString("UseLAC", "Use LAC")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property UseLAC_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseLAC")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    ' Boolean flags have no empty state to test, so read-only mode shows this one
                    ' just as editing mode does.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property UseLAC_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("UseLAC")
            If (tmp = "") Then
                tmp = "Enter UseLAC"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties UseSEN"
    ''' <summary>
    ''' UseSEN maps to the UseSEN column; design mode and a missing record both yield False.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseSEN")>
    Property UseSEN As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If (ItemModel IsNot Nothing) Then Return ItemModel.UseSEN
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Boolean)("UseSEN")
            Return False
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.UseSEN
            ' Raises "UseSEN" only on an actual change reported by ChangePropertyValue.
            If (ChangePropertyValue(ItemModel.UseSEN, value, "UseSEN")) Then
                RaisePropertyChanged("UseSEN")
            End If
            PropertyModified(Of Boolean)("UseSEN",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property UseSEN_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("UseSEN", tmpDesc) Then
                ' Default label "Use SEN".
                tmpDesc = EnsembleViewModel.GetTextString("UseSEN", "Use SEN")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property UseSEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseSEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    ' Visible under ControlReturnValue in every ViewMode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property UseSEN_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("UseSEN")
            If (tmp = "") Then
                tmp = "Enter UseSEN"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties UseHasBeenInCare"
    ''' <summary>
    ''' UseHasBeenInCare maps to the UseHasBeenInCare column of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseHasBeenInCare")>
    Property UseHasBeenInCare As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If (ItemModel IsNot Nothing) Then Return ItemModel.UseHasBeenInCare
            ' Key "UseHasBeenInCare" must match the setting name held by LKConfigurationViewModel
            ' for the no-record path to return anything but its stored default.
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Boolean)("UseHasBeenInCare")
            Return False
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.UseHasBeenInCare
            If (ChangePropertyValue(ItemModel.UseHasBeenInCare, value, "UseHasBeenInCare")) Then
                RaisePropertyChanged("UseHasBeenInCare")
            End If
            ' Records the pre-change flag even when the new value equals it.
            PropertyModified(Of Boolean)("UseHasBeenInCare",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property UseHasBeenInCare_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("UseHasBeenInCare", tmpDesc) Then
                ' Default label spells the name out as "Use Has Been In Care".
                tmpDesc = EnsembleViewModel.GetTextString("UseHasBeenInCare", "Use Has Been In Care")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property UseHasBeenInCare_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseHasBeenInCare")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property UseHasBeenInCare_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("UseHasBeenInCare")
            If (tmp = "") Then
                tmp = "Enter UseHasBeenInCare"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties UseIsCarer"
    ''' <summary>
    ''' UseIsCarer maps to the UseIsCarer column; same fallback order of design mode, ItemModel,
    ''' LKConfigurationViewModel, then False.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseIsCarer")>
    Property UseIsCarer As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If (ItemModel IsNot Nothing) Then Return ItemModel.UseIsCarer
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Boolean)("UseIsCarer")
            Return False
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.UseIsCarer
            ' ChangePropertyValue's result gates only the notification, not the PropertyModified
            ' call that follows.
            If (ChangePropertyValue(ItemModel.UseIsCarer, value, "UseIsCarer")) Then
                RaisePropertyChanged("UseIsCarer")
            End If
            PropertyModified(Of Boolean)("UseIsCarer",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property UseIsCarer_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("UseIsCarer", tmpDesc) Then
                ' Default label "Use Is Carer".
                tmpDesc = EnsembleViewModel.GetTextString("UseIsCarer", "Use Is Carer")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property UseIsCarer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseIsCarer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property UseIsCarer_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("UseIsCarer")
            If (tmp = "") Then
                tmp = "Enter UseIsCarer"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties UseNationality"
    ''' <summary>
    ''' UseNationality maps to the UseNationality column.
    ''' </summary>
    <VSEditor("tblConfiguration", "UseNationality")>
    Property UseNationality As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            If (ItemModel IsNot Nothing) Then Return ItemModel.UseNationality
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Boolean)("UseNationality")
            Return False
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.UseNationality
            ' Same gated notification as the other flags.
            If (ChangePropertyValue(ItemModel.UseNationality, value, "UseNationality")) Then
                RaisePropertyChanged("UseNationality")
            End If
            PropertyModified(Of Boolean)("UseNationality",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property UseNationality_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("UseNationality", tmpDesc) Then
                ' Default label "Use Nationality".
                tmpDesc = EnsembleViewModel.GetTextString("UseNationality", "Use Nationality")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property UseNationality_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UseNationality")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property UseNationality_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("UseNationality")
            If (tmp = "") Then
                tmp = "Enter UseNationality"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties FromEmail"
    ''' <summary>
    ''' String property limited by MaxLength:=128 on the attribute; the setter itself does not check
    ''' length.
    ''' </summary>
    <VSEditor("tblConfiguration", "FromEmail", MaxLength:=128)>
    Property FromEmail As String
        Get
            ' Design mode returns the visible placeholder "(FromEmail Value)" rather than a
            ' default, which also keeps the read-only visibility check passing in a designer.
            If Bootstrapper.isDesignMode Then Return "(FromEmail Value)"
            If (ItemModel IsNot Nothing) Then Return ItemModel.FromEmail
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of String)("FromEmail")
            ' Default for strings is Nothing, not an empty string.
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is dropped entirely: ItemModel keeps its value and neither
            ' notification nor PropertyModified runs, whereas an empty string is written through
            ' normally.
            If value Is Nothing Then Return

            ' oldValue can itself be Nothing if the model never held an address; it is passed on
            ' as is.
            Dim oldValue = ItemModel.FromEmail
            If (ChangePropertyValue(ItemModel.FromEmail, value, "FromEmail")) Then
                RaisePropertyChanged("FromEmail")
            End If
            PropertyModified(Of String)("FromEmail",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property FromEmail_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("FromEmail", tmpDesc) Then
                ' Default label "From Email".
                tmpDesc = EnsembleViewModel.GetTextString("FromEmail", "From Email")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Read-only mode hides an empty address; for example, with FromEmail
                            ' Nothing the comparison with "" is True in VB and the result is
                            ' False, while editing mode shows the field regardless.
                            If (FromEmail = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property FromEmail_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("FromEmail")
            ' Nothing or empty user tooltip falls back to "Enter FromEmail".
            If (tmp = "") Then
                tmp = "Enter FromEmail"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties ReplyEmail"
    ''' <summary>
    ''' ReplyEmail mirrors FromEmail, with MaxLength:=128 on the ReplyEmail column.
    ''' </summary>
    <VSEditor("tblConfiguration", "ReplyEmail", MaxLength:=128)>
    Property ReplyEmail As String
        Get
            If Bootstrapper.isDesignMode Then Return "(ReplyEmail Value)"
            If (ItemModel IsNot Nothing) Then Return ItemModel.ReplyEmail
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of String)("ReplyEmail")
            ' Returns Nothing when neither ItemModel nor LKConfigurationViewModel is present.
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so a binding cannot clear ReplyEmail to Nothing;
            ' clearing it needs an empty string.
            If value Is Nothing Then Return

            Dim oldValue = ItemModel.ReplyEmail
            If (ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail")) Then
                RaisePropertyChanged("ReplyEmail")
            End If
            PropertyModified(Of String)("ReplyEmail",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property ReplyEmail_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("ReplyEmail", tmpDesc) Then
                ' Default label "Reply Email".
                tmpDesc = EnsembleViewModel.GetTextString("ReplyEmail", "Reply Email")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' The check reads ReplyEmail through its own getter, so in read-only
                            ' mode an empty or Nothing value hides the field.
                            If (ReplyEmail = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ReplyEmail_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("ReplyEmail")
            If (tmp = "") Then
                tmp = "Enter ReplyEmail"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties EnquiryTelNo"
    ''' <summary>
    ''' Telephone string with MaxLength:=30 on the EnquiryTelNo column.
    ''' </summary>
    <VSEditor("tblConfiguration", "EnquiryTelNo", MaxLength:=30)>
    Property EnquiryTelNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(EnquiryTelNo Value)"
            If (ItemModel IsNot Nothing) Then Return ItemModel.EnquiryTelNo
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of String)("EnquiryTelNo")
            Return Nothing
        End Get
        Set(value As String)
            ' Same Nothing guard as the e-mail setters: a Nothing value leaves
            ' ItemModel.EnquiryTelNo and the modification record untouched.
            If value Is Nothing Then Return

            Dim oldValue = ItemModel.EnquiryTelNo
            If (ChangePropertyValue(ItemModel.EnquiryTelNo, value, "EnquiryTelNo")) Then
                RaisePropertyChanged("EnquiryTelNo")
            End If
            PropertyModified(Of String)("EnquiryTelNo",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property EnquiryTelNo_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("EnquiryTelNo", tmpDesc) Then
                ' Default label "Enquiry Tel No".
                tmpDesc = EnsembleViewModel.GetTextString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Read-only view hides the number when it is empty or Nothing; other
                            ' modes always show it under ControlReturnValue.
                            If (EnquiryTelNo = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property EnquiryTelNo_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("EnquiryTelNo")
            If (tmp = "") Then
                tmp = "Enter EnquiryTelNo"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties PupilDsc"
    ''' <summary>
    ''' PupilDsc has the shortest limit in this set, MaxLength:=20.
    ''' </summary>
    <VSEditor("tblConfiguration", "PupilDsc", MaxLength:=20)>
    Property PupilDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PupilDsc Value)"
            If (ItemModel IsNot Nothing) Then Return ItemModel.PupilDsc
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of String)("PupilDsc")
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing assignments are ignored here as well.
            If value Is Nothing Then Return

            Dim oldValue = ItemModel.PupilDsc
            If (ChangePropertyValue(ItemModel.PupilDsc, value, "PupilDsc")) Then
                RaisePropertyChanged("PupilDsc")
            End If
            PropertyModified(Of String)("PupilDsc",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property PupilDsc_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("PupilDsc", tmpDesc) Then
                ' The default label is just "Pupil", not a spelled-out form of the property name.
                tmpDesc = EnsembleViewModel.GetTextString("PupilDsc", "Pupil")
            End If
            Return tmpDesc
        End Get
    End Property

    ReadOnly Property PupilDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' Empty or Nothing PupilDsc hides the field in read-only mode.
                            If (PupilDsc = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property PupilDsc_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("PupilDsc")
            If (tmp = "") Then
                tmp = "Enter PupilDsc"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties EmailTemplateCardExpired"
    ''' <summary>
    ''' Nullable Guid holding an e-mail template id; unlike the string properties, Nothing is a
    ''' meaningful "no template" value.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplateCardExpired")>
    Property EmailTemplateCardExpired As Guid?
        Get
            ' Design mode returns a Guid parsed from a constant, so HasValue is True and the
            ' read-only visibility test passes in a designer.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ItemModel IsNot Nothing) Then
                ' Once ItemModel is loaded, an unset id returns Nothing here and never falls
                ' through to LKConfigurationViewModel; the lookup is used only when ItemModel
                ' itself is Nothing.
                If ItemModel.EmailTemplateCardExpired.HasValue Then
                    Return ItemModel.EmailTemplateCardExpired
                Else
                    Return Nothing
                End If
            End If
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateCardExpired")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' There is no Nothing guard, so assigning Nothing clears the id, which is how the
            ' IsChecked setter removes it.
            Dim oldValue = ItemModel.EmailTemplateCardExpired
            ' Notification fires only when ChangePropertyValue reports the id actually changed.
            If (ChangePropertyValue(ItemModel.EmailTemplateCardExpired, value, "EmailTemplateCardExpired")) Then
                RaisePropertyChanged("EmailTemplateCardExpired")
            End If
            PropertyModified(Of Guid?)("EmailTemplateCardExpired",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property EmailTemplateCardExpired_Label As String
        Get
            Dim tmpDesc As String = ""
            If Not UserGetLabelDsc("EmailTemplateCardExpired", tmpDesc) Then
                ' Default label "Email Template Card Expired".
                tmpDesc = EnsembleViewModel.GetTextString("EmailTemplateCardExpired", "Email Template Card Expired")
            End If
            Return tmpDesc
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of whether a template id is set; its getter simply mirrors HasValue.
    ''' </summary>
    Property EmailTemplateCardExpired_IsChecked As Boolean
        Get
            Return EmailTemplateCardExpired.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue = EmailTemplateCardExpired.HasValue
            ' Unchecking clears the id through the EmailTemplateCardExpired setter, which records
            ' its own modification; checking leaves the id as it is, so IsChecked stays True only
            ' if an id is already assigned. Example: unchecking while an id is set logs the old
            ' Guid under "EmailTemplateCardExpired", then True under
            ' "EmailTemplateCardExpired_IsChecked" below.
            If value = False Then
                EmailTemplateCardExpired = New Guid?
            Else
            End If
            RaisePropertyChanged(NameOf(EmailTemplateCardExpired_IsChecked))
            ' Visible is re-raised because its read-only branch depends on HasValue, which the
            ' clear above may have changed.
            RaisePropertyChanged(NameOf(EmailTemplateCardExpired_Visible))
            PropertyModified(Of Boolean)("EmailTemplateCardExpired_IsChecked",
                               oldValue,
                               True)
        End Set
    End Property

    ReadOnly Property EmailTemplateCardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateCardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ControlReturnValue
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ReadOnly
                            ' In read-only mode the template field hides when no id is set;
                            ' editing modes show it so a template can be chosen.
                            If (EmailTemplateCardExpired.HasValue = False) Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property EmailTemplateCardExpired_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("EmailTemplateCardExpired")
            ' Nothing or empty user tooltip falls back to "Enter EmailTemplateCardExpired".
            If (tmp = "") Then
                tmp = "Enter EmailTemplateCardExpired"
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Properties EmailTemplateFailedPayment"
    ''' <summary>
    ''' Nullable template id on the EmailTemplateFailedPayment column, read and written the same way
    ''' as EmailTemplateCardExpired.
    ''' </summary>
    <VSEditor("tblConfiguration", "EmailTemplateFailedPayment")>
    Property EmailTemplateFailedPayment As Guid?
        Get
            ' Design mode yields a parsed constant Guid, so HasValue is True there.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If (ItemModel IsNot Nothing) Then
                ' With a record loaded, an unset id returns Nothing instead of consulting
                ' LKConfigurationViewModel.
                If ItemModel.EmailTemplateFailedPayment.HasValue Then
                    Return ItemModel.EmailTemplateFailedPayment
                Else
                    Return Nothing
                End If
            End If
            ' Reached only when ItemModel is Nothing; the lookup key "EmailTemplateFailedPayment"
            ' must match the stored setting name.
            If (LKConfigurationViewModel IsNot Nothing) Then Return LKConfigurationViewModel.GetValue(Of Guid?)("EmailTemplateFailedPayment")
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Requires a loaded ItemModel; Nothing is accepted and clears the id, and the old
            ' Guid, possibly Nothing, goes to PropertyModified.
            Dim oldValue = ItemModel.EmailTemplateFailedPayment
            If (ChangePropertyValue(ItemModel.EmailTemplateFailedPayment, value, "EmailTemplateFailedPayment")) Then
                RaisePropertyChanged("EmailTemplateFailedPayment")
            End If
            PropertyModified(Of Guid?)("EmailTemplateFailedPayment",
                               oldValue,
                               True)
        End Set
    End Property

#End Region

End Class
