' Exposes debtor fields to bound screens, with one group of properties per field: a value
' property, plus a derived label, tooltip, visibility flag, formatted text and, for dates, a
' checkbox flag. Each value getter reads ItemModel when it is set, otherwise asks
' LKDebtorViewModel by column name, and returns a fixed sample in design mode. Setters write only
' into ItemModel through ChangePropertyValue, then raise change notifications for the field and
' for the derived properties that depend on it, and finally report to PropertyModified. Every
' visibility property lets UserCodeCheckVisibility decide first and looks at ViewMode only when
' that call returns Notspecified.
Imports Tortenix.Xperios.Core

Partial Public Class DebtorViewModel
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

    Public ReadOnly Property DDSubmittedDate_Visible As Boolean
        Get
            ' User code wins here: Hide and Show are final. Any enum value other than the three
            ' handled falls to Case Else and hides the field. Only Notspecified reaches the
            ' ViewMode check below.
            Select Case UserCodeCheckVisibility("DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode an empty submitted date hides the field. In any other
                            ' mode the field stays visible so a date can be entered.
                            If Not DDSubmittedDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DDSubmittedDate_ToolTip As String
        Get
            ' A user-defined tooltip takes precedence. In VB, comparing with "" is also True when
            ' UserDefinedToolTip returns Nothing, so both cases fall back to the language string
            ' and its English default.
            Dim toolTipText As String = UserDefinedToolTip("DDSubmittedDate")
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("DDSubmittedDate_ToolTip", "Enter DDSubmitted Date")
            Return toolTipText
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public Property DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample is a string literal that VB converts implicitly to Date?,
                ' so designers show a filled date without needing any model.
                Return "01-Jan-2000"
            Else

                ' When ItemModel exists but its date is empty, no Return runs and control reaches
                ' End Get. The property then yields Nothing instead of consulting the lookup.
                If (Me.ItemModel IsNot Nothing) Then
                    If (Me.ItemModel.DebtAllowanceDate.HasValue) Then
                        Return Me.ItemModel.DebtAllowanceDate.Value
                    End If
                ElseIf (Me.LKDebtorViewModel IsNot Nothing) Then
                    ' The lookup is used only when there is no ItemModel, and it is read by the
                    ' column name DebtAllowanceDate.
                    Return Me.LKDebtorViewModel.GetValue(Of Date)("DebtAllowanceDate")
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Date?)
            ' Without ItemModel the assignment is silently ignored, so a view model backed only by
            ' the lookup is read-only through this setter.
            If (Me.ItemModel Is Nothing) Then Exit Property
            ' The prior value is captured before ChangePropertyValue runs, so that
            ' PropertyModified below receives what the field held before the edit.
            Dim OriginalValue As Date? = Me.ItemModel.DebtAllowanceDate
            ' Notifications fire only when ChangePropertyValue returns True. _Formatted and
            ' _Visible are raised as well because both are computed from this date, and bindings
            ' would otherwise show stale text or stale visibility.
            If Me.ChangePropertyValue(Me.ItemModel.DebtAllowanceDate, value, "DebtAllowanceDate") Then
                Me.RaisePropertyChanged("DebtAllowanceDate")
                Me.RaisePropertyChanged("DebtAllowanceDate_Formatted")
                Me.RaisePropertyChanged("DebtAllowanceDate_Visible")
            End If
            ' PropertyModified is called after every assignment that reaches the model, even when
            ' ChangePropertyValue reported no change.
            Me.PropertyModified("DebtAllowanceDate", OriginalValue, True)
        End Set
    End Property


    ''' <summary>
    ''' Read-only display text that is recomputed on every read; the DebtAllowanceDate setter raises
    ''' its change notification.
    ''' </summary>
    ReadOnly Property DebtAllowanceDate_Formatted As String
        Get
            Dim ret As String = ""
            ' UserGetFormattedValue gets the first chance to supply the display text through ret.
            ' The date is formatted here only when that call returns False.
            If (Not Me.UserGetFormattedValue("DebtAllowanceDate", ret)) Then
                If (Me.DebtAllowanceDate.HasValue) Then
                    ' The pattern produces a two-digit day, the month abbreviation of the current
                    ' UI culture and a two-digit year, separated by hyphens.
                    ret = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.DebtAllowanceDate.Value)
                Else
                    ' An empty date yields "" whenever user code did not supply its own text.
                    Return ret
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceDate_Label As String
        Get
            Dim ret As String = ""
            ' UserGetLabelDsc can override the caption. Otherwise the language table supplies it,
            ' with "Debt Allowance Date" as the default text.
            If (Not Me.UserGetLabelDsc("DebtAllowanceDate", ret)) Then
                ret = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Binds a checkbox to whether the date is present; the getter only tests HasValue.
    ''' </summary>
    Property DebtAllowanceDate_IsChecked As Boolean
        Get
            Return Me.DebtAllowanceDate.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.DebtAllowanceDate.HasValue
            ' Ticking always stores today's date with the time part stripped, replacing any date
            ' already present. Unticking clears the date. Each assignment goes through the
            ' DebtAllowanceDate setter, which raises its own notifications and calls
            ' PropertyModified.
            If value Then
                Me.DebtAllowanceDate = Now.Date
            Else
                Me.DebtAllowanceDate = Nothing
            End If
            ' These notifications and the PropertyModified call below run even when ItemModel is
            ' Nothing and the assignment above was ignored.
            Me.RaisePropertyChanged("DebtAllowanceDate_IsChecked")
            Me.RaisePropertyChanged("DebtAllowanceDate_Visible")
            ' The checkbox change is recorded separately, with the old HasValue as its original
            ' value. This is in addition to the date change already logged by the nested setter.
            Me.PropertyModified("DebtAllowanceDate_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Same precedence as the other visibility properties: with no
                            ' user-code decision, View mode hides the field when no allowance date
                            ' is set.
                            If Not DebtAllowanceDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceDate_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("DebtAllowanceDate")
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("DebtAllowanceDate_ToolTip", "Enter Debt Allowance Date")
            Return toolTipText
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 4000 is declared on the attribute. The setter below passes strings through
    ''' unchanged, with no trimming or length check of its own.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public Property DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows a placeholder that names the field instead of real data.
                Return "(DebtAllowanceNotes Value)"
            Else

                If (Me.ItemModel IsNot Nothing) Then
                    ' Unlike the date properties, the model's string is returned exactly as
                    ' stored, including Nothing.
                    Return Me.ItemModel.DebtAllowanceNotes
                ElseIf (Me.LKDebtorViewModel IsNot Nothing) Then
                    Return Me.LKDebtorViewModel.GetValue(Of String)("DebtAllowanceNotes")
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored, as is a missing model. The notes can therefore be
            ' emptied only by assigning "" and are never reset to Nothing here.
            If (Me.ItemModel Is Nothing) OrElse (value Is Nothing) Then Exit Property
            Dim OriginalValue As String = Me.ItemModel.DebtAllowanceNotes
            If Me.ChangePropertyValue(Me.ItemModel.DebtAllowanceNotes, value, "DebtAllowanceNotes") Then
                Me.RaisePropertyChanged("DebtAllowanceNotes")
            End If
            ' PropertyModified receives the old notes text even when nothing changed.
            Me.PropertyModified("DebtAllowanceNotes", OriginalValue, True)
        End Set
    End Property


    Public ReadOnly Property DebtAllowanceNotes_Label As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetLabelDsc("DebtAllowanceNotes", ret)) Then
                ret = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB string equality treats Nothing as "", so in View mode both
                            ' missing notes and empty notes hide the field.
                            If (Me.DebtAllowanceNotes = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtAllowanceNotes_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("DebtAllowanceNotes")
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("DebtAllowanceNotes_ToolTip", "Enter Debt Allowance Notes")
            Return toolTipText
        End Get
    End Property


    <VSEditor("tblDebtor", "Debtor")>
    Public Property Debtor As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else

                If (Me.ItemModel IsNot Nothing) Then
                    Return Me.ItemModel.Debtor
                ElseIf (Me.LKDebtorViewModel IsNot Nothing) Then
                    ' The lookup is read through its "ID" column rather than "Debtor". Without a
                    ' model, the debtor key therefore comes from the lookup row's identifier.
                    Return Me.LKDebtorViewModel.GetValue(Of Guid)("ID")
                Else
                    ' Guid is a value type, so Return Nothing yields the default Guid here rather
                    ' than a null.
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Guid)
            If (Me.ItemModel Is Nothing) Then Exit Property
            Dim OriginalValue As Guid = Me.ItemModel.Debtor
            If Me.ChangePropertyValue(Me.ItemModel.Debtor, value, "Debtor") Then
                Me.RaisePropertyChanged("Debtor")
                ' Debtor_DebtorLK is notified along with the key, so anything bound to it re-reads
                ' after the debtor changes.
                Me.RaisePropertyChanged("Debtor_DebtorLK")
            End If
            Me.PropertyModified("Debtor", OriginalValue, True)
        End Set
    End Property


    Public ReadOnly Property Debtor_Label As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetLabelDsc("Debtor", ret)) Then
                ret = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the debtor key, which follows a simpler rule than the other fields.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select has only Case Else. With no user-code decision, the debtor field
                    ' is therefore shown in every view mode, including View, whatever its value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("Debtor")
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("Debtor_ToolTip", "Enter Debtor")
            Return toolTipText
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public Property DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "C" is one of the codes that DebtorStatus_Formatted maps, so design mode
                ' displays "Closed".
                Return "C"
            Else

                If (Me.ItemModel IsNot Nothing) Then
                    Return Me.ItemModel.DebtorStatus
                ElseIf (Me.LKDebtorViewModel IsNot Nothing) Then
                    Return Me.LKDebtorViewModel.GetValue(Of String)("DebtorStatus")
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As String)
            ' Nothing is rejected, so a status can be changed but not cleared to Nothing.
            ' Assigning "" is accepted and formats as "".
            If (Me.ItemModel Is Nothing) OrElse (value Is Nothing) Then Exit Property
            Dim OriginalValue As String = Me.ItemModel.DebtorStatus
            If Me.ChangePropertyValue(Me.ItemModel.DebtorStatus, value, "DebtorStatus") Then
                Me.RaisePropertyChanged("DebtorStatus")
                ' The formatted description is refreshed along with the code because it is derived
                ' from the code.
                Me.RaisePropertyChanged("DebtorStatus_Formatted")
            End If
            Me.PropertyModified("DebtorStatus", OriginalValue, True)
        End Set
    End Property


    Public ReadOnly Property DebtorStatus_Label As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetLabelDsc("DebtorStatus", ret)) Then
                ret = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' With no user-code decision, View mode hides the status when it is
                            ' Nothing or "".
                            If (Me.DebtorStatus = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property DebtorStatus_Formatted As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetFormattedValue("DebtorStatus", ret)) Then
                ' The Nothing check is made separately here. The Case Else below would also
                ' produce "" for Nothing.
                If (Me.DebtorStatus Is Nothing) Then
                    ret = ""
                Else
                    ' Maps the one-letter code to a fixed English description: "C" gives "Closed",
                    ' "H" gives "Held" and "N" gives "Normal". Any other code, including "", shows
                    ' as "". These descriptions do not pass through XperiosLanguage.
                    Select Case Me.DebtorStatus
                        Case "C"
                            ret = "Closed"
                        Case "H"
                            ret = "Held"
                        Case "N"
                            ret = "Normal"
                        Case Else
                            ret = ""
                    End Select
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Closed option. Only user code can hide it, because Notspecified returns
    ''' True whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus_Closed")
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
    ''' Same rule for the Held option. The key passed to user code is the field name joined to the
    ''' option name with an underscore.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus_Held")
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
    ''' Same rule for the Normal option: Hide and Show come from user code, Notspecified shows the
    ''' option, and anything else hides it.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus_Normal")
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
    ''' A user tooltip wins; otherwise the language lookup supplies the text, with the generic
    ''' "Enter ..." wording as its default.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("DebtorStatus")
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("DebtorStatus_ToolTip", "Enter Debtor Status")
            Return toolTipText
        End Get
    End Property


    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public Property GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Uses the same implicit literal conversion as the design sample for
                ' DebtAllowanceDate.
                Return "01-Jan-2000"
            Else

                ' An empty model date falls through to End Get and yields Nothing. The lookup is
                ' consulted only when there is no model.
                If (Me.ItemModel IsNot Nothing) Then
                    If (Me.ItemModel.GiftAidAgreementDate.HasValue) Then
                        Return Me.ItemModel.GiftAidAgreementDate.Value
                    End If
                ElseIf (Me.LKDebtorViewModel IsNot Nothing) Then
                    Return Me.LKDebtorViewModel.GetValue(Of Date)("GiftAidAgreementDate")
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As Date?)
            ' Same write path as DebtAllowanceDate: ignored without a model, then on a change it
            ' notifies the value, _Formatted and _Visible, and finally calls PropertyModified with
            ' the prior date.
            If (Me.ItemModel Is Nothing) Then Exit Property
            Dim OriginalValue As Date? = Me.ItemModel.GiftAidAgreementDate
            If Me.ChangePropertyValue(Me.ItemModel.GiftAidAgreementDate, value, "GiftAidAgreementDate") Then
                Me.RaisePropertyChanged("GiftAidAgreementDate")
                Me.RaisePropertyChanged("GiftAidAgreementDate_Formatted")
                Me.RaisePropertyChanged("GiftAidAgreementDate_Visible")
            End If
            Me.PropertyModified("GiftAidAgreementDate", OriginalValue, True)
        End Set
    End Property


    ReadOnly Property GiftAidAgreementDate_Formatted As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetFormattedValue("GiftAidAgreementDate", ret)) Then
                If (Me.GiftAidAgreementDate.HasValue) Then
                    ' Formatted with the current UI culture, so the month abbreviation follows the
                    ' user's language.
                    ret = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.GiftAidAgreementDate.Value)
                Else
                    Return ret
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property GiftAidAgreementDate_Label As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetLabelDsc("GiftAidAgreementDate", ret)) Then
                ret = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return ret
        End Get
    End Property

    Property GiftAidAgreementDate_IsChecked As Boolean
        Get
            Return Me.GiftAidAgreementDate.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.GiftAidAgreementDate.HasValue
            ' Ticking assigns today's date even when a date is already recorded, which replaces
            ' the earlier agreement date. The nested setter records the date change, and this
            ' setter records the checkbox change.
            If value Then
                Me.GiftAidAgreementDate = Now.Date
            Else
                Me.GiftAidAgreementDate = Nothing
            End If
            Me.RaisePropertyChanged("GiftAidAgreementDate_IsChecked")
            Me.RaisePropertyChanged("GiftAidAgreementDate_Visible")
            Me.PropertyModified("GiftAidAgreementDate_IsChecked", originalValue, True)
        End Set
    End Property

    Public ReadOnly Property GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' View mode hides the field when no agreement date is recorded.
                            If Not GiftAidAgreementDate.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GiftAidAgreementDate_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("GiftAidAgreementDate")
            ' The default tooltip here is worded as an instruction for the combined checkbox and
            ' date control, not the generic "Enter ..." text.
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("GiftAidAgreementDate_ToolTip", "Tick and enter the date this debtor agreed to Gift Aid")
            Return toolTipText
        End Get
    End Property


    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public Property InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "A" maps to "On Application Or Offer" in InstallmentOption_Formatted, so design
                ' mode shows that description.
                Return "A"
            Else

                If (Me.ItemModel IsNot Nothing) Then
                    Return Me.ItemModel.InstallmentOption
                ElseIf (Me.LKDebtorViewModel IsNot Nothing) Then
                    Return Me.LKDebtorViewModel.GetValue(Of String)("InstallmentOption")
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As String)
            ' Nothing values and a missing model are both ignored. An empty string "" is stored
            ' and formats as "".
            If (Me.ItemModel Is Nothing) OrElse (value Is Nothing) Then Exit Property
            Dim OriginalValue As String = Me.ItemModel.InstallmentOption
            If Me.ChangePropertyValue(Me.ItemModel.InstallmentOption, value, "InstallmentOption") Then
                Me.RaisePropertyChanged("InstallmentOption")
                Me.RaisePropertyChanged("InstallmentOption_Formatted")
            End If
            Me.PropertyModified("InstallmentOption", OriginalValue, True)
        End Set
    End Property


    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetLabelDsc("InstallmentOption", ret)) Then
                ret = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' In View mode a missing or empty installment option hides the field, because VB compares
    ''' Nothing as equal to "".
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Me.InstallmentOption = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property InstallmentOption_Formatted As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetFormattedValue("InstallmentOption", ret)) Then
                If (Me.InstallmentOption Is Nothing) Then
                    ret = ""
                Else
                    ' "A" gives "On Application Or Offer" and "I" gives "On Invoice". Every other
                    ' value, such as "", gives "".
                    Select Case Me.InstallmentOption
                        Case "A"
                            ret = "On Application Or Offer"
                        Case "I"
                            ret = "On Invoice"
                        Case Else
                            ret = ""
                    End Select
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The option key joins the field name and the option name, as in
    ''' InstallmentOption_OnApplicationOrOffer. Notspecified shows the option in every mode.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption_OnApplicationOrOffer")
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
    ''' Same rule for the On Invoice option; only a Hide from user code, or an unrecognised enum
    ''' value, hides it.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption_OnInvoice")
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

    Public ReadOnly Property InstallmentOption_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("InstallmentOption")
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Enter Installment Option")
            Return toolTipText
        End Get
    End Property


    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public Property LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "E" is the card-expired code, so design mode shows "Card Expired".
                Return "E"
            Else

                If (Me.ItemModel IsNot Nothing) Then
                    Return Me.ItemModel.LastCardPaymentStatus
                ElseIf (Me.LKDebtorViewModel IsNot Nothing) Then
                    Return Me.LKDebtorViewModel.GetValue(Of String)("LastCardPaymentStatus")
                Else
                    Return Nothing
                End If

            End If
        End Get
        Set(value As String)
            ' As with the other code fields, Nothing is never stored, and edits are ignored when
            ' there is no ItemModel.
            If (Me.ItemModel Is Nothing) OrElse (value Is Nothing) Then Exit Property
            Dim OriginalValue As String = Me.ItemModel.LastCardPaymentStatus
            If Me.ChangePropertyValue(Me.ItemModel.LastCardPaymentStatus, value, "LastCardPaymentStatus") Then
                Me.RaisePropertyChanged("LastCardPaymentStatus")
                Me.RaisePropertyChanged("LastCardPaymentStatus_Formatted")
            End If
            Me.PropertyModified("LastCardPaymentStatus", OriginalValue, True)
        End Set
    End Property


    Public ReadOnly Property LastCardPaymentStatus_Label As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetLabelDsc("LastCardPaymentStatus", ret)) Then
                ret = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the card payment status: in View mode, Nothing or "" hides the field.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            If (Me.LastCardPaymentStatus = "") Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Derived, read-only display text; its change notification comes from the
    ''' LastCardPaymentStatus setter.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_Formatted As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetFormattedValue("LastCardPaymentStatus", ret)) Then
                If (Me.LastCardPaymentStatus Is Nothing) Then
                    ret = ""
                Else
                    ' Five codes are recognised: "E" Card Expired, "F" Failed, "P" Pending, "S"
                    ' Successful and "X" Error In Process. An unlisted code such as "Z" formats as
                    ' "".
                    Select Case Me.LastCardPaymentStatus
                        Case "E"
                            ret = "Card Expired"
                        Case "F"
                            ret = "Failed"
                        Case "P"
                            ret = "Pending"
                        Case "S"
                            ret = "Successful"
                        Case "X"
                            ret = "Error In Process"
                        Case Else
                            ret = ""
                    End Select
                End If
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Each of the five option visibilities from here on follows the same rule: Hide and Show from
    ''' user code decide, Notspecified shows the option, and anything else hides it.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_CardExpired")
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

    Public ReadOnly Property LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_Failed")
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

    Public ReadOnly Property LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_Pending")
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

    Public ReadOnly Property LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_Successful")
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

    Public ReadOnly Property LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_ErrorInProcess")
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
    ''' Falls back to the language table when user code supplies no tooltip, including when it
    ''' returns Nothing.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("LastCardPaymentStatus")
            If toolTipText = "" Then toolTipText = XperiosLanguage.GetLanguageString("LastCardPaymentStatus_ToolTip", "Enter Last Card Payment Status")
            Return toolTipText
        End Get
    End Property


    ''' <summary>
    ''' Formats LastInvoiceDate with the same day, abbreviated month and two-digit year pattern as
    ''' the other dates here, after giving UserGetFormattedValue the first chance. A missing date
    ''' yields "".
    ''' </summary>
    ReadOnly Property LastInvoiceDate_Formatted As String
        Get
            Dim ret As String = ""
            If (Not Me.UserGetFormattedValue("LastInvoiceDate", ret)) Then
                If (Me.LastInvoiceDate.HasValue) Then
                    ret = String.Format(Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.LastInvoiceDate.Value)
                Else
                    Return ret
                End If
            End If
            Return ret
        End Get
    End Property


End Class
