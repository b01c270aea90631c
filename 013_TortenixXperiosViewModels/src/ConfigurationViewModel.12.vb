' Exposes configuration record fields to a bound view, and for each field adds a label, a
' visibility flag and a tooltip, all keyed by the field's name string. Each value property reads
' from and writes to the shared ItemModel and falls back to fixed values in design mode or when no
' model is loaded. Setters hand the new value to ChangePropertyValue, raise a change notification
' only when it reports True, and then report the old value through PropertyModified. Label and
' tooltip text comes from user hooks first and the language lookup second. Visibility lets the
' user hook decide first and then applies view-mode rules.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Byte-backed field, so a bound control can only deliver values 0 through 255; the attribute
    ''' ties it to the MonthlyAdvancePaymentDays column of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "MonthlyAdvancePaymentDays")>
    Public Property MonthlyAdvancePaymentDays As Byte
        Get
            ' The design-mode check comes before the ItemModel check, so the designer shows 1 even
            ' when a model happens to exist.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.MonthlyAdvancePaymentDays
            Else
                ' With no model loaded, bindings read 0 rather than failing on a null reference.
                Return 0
            End If
        End Get
        Set(value As Byte)
            ' Without an ItemModel the assignment is dropped, with no notification and no
            ' modification record.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the value
                ' as it stood before this assignment.
                Dim oldValue As Byte = ItemModel.MonthlyAdvancePaymentDays
                ' The property-changed notification depends on ChangePropertyValue returning True;
                ' when it returns False no notification is raised here.
                If ChangePropertyValue(ItemModel.MonthlyAdvancePaymentDays, value, "MonthlyAdvancePaymentDays") Then RaisePropertyChanged("MonthlyAdvancePaymentDays")
                ' Runs whether or not ChangePropertyValue returned True, so every assignment made
                ' while a model is loaded is reported with its old value.
                PropertyModified("MonthlyAdvancePaymentDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the field: a user-supplied description wins, and otherwise text from the
    ''' language lookup is used.
    ''' </summary>
    Public ReadOnly Property MonthlyAdvancePaymentDays_Label As String
        Get
            Dim dsc = ""
            ' UserGetLabelDsc is handed dsc and a Boolean result; only a False result sends the
            ' lookup to the language strings, so a True result returns whatever dsc holds
            ' afterwards.
            If Not UserGetLabelDsc("MonthlyAdvancePaymentDays", dsc) Then
                ' The field name is the language key and the spaced English phrase is passed
                ' alongside it as the default text.
                dsc = XperiosLanguage.GetLanguageString("MonthlyAdvancePaymentDays", "Monthly Advance Payment Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Three-way visibility: an explicit Hide or Show from user code wins, Notspecified falls
    ''' through to the view-mode rules, and any other value hides the field.
    ''' </summary>
    Public ReadOnly Property MonthlyAdvancePaymentDays_Visible As Boolean

        Get

            ' User code is asked first, so any per-field rule it applies overrides the default
            ' view-mode logic below.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("MonthlyAdvancePaymentDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' For this field Add, Edit and every other view mode all return True, so it shows
                ' whenever user code gives no verdict.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        Return True
                    ElseIf vm = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip comes from UserDefinedToolTip, and the language lookup is used only when that
    ''' result compares equal to an empty string.
    ''' </summary>
    Public ReadOnly Property MonthlyAdvancePaymentDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("MonthlyAdvancePaymentDays")
            ' VB string equality treats Nothing as equal to "", so a hook returning Nothing also
            ' falls through to the language default.
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("MonthlyAdvancePaymentDays_ToolTip", "Enter Monthly Advance Payment Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Integer-backed count field bound to the NoOfTerms column; unlike the Byte field above it can
    ''' hold negative values, since the setter passes any Integer on unchanged.
    ''' </summary>
    <VSEditor("tblConfiguration", "NoOfTerms")>
    Public Property NoOfTerms As Integer
        Get
            ' Design mode returns 1, which is nonzero and so keeps NoOfTerms_Visible True in the
            ' designer even in Add mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.NoOfTerms
            Else
                ' With no model, 0 is returned, which NoOfTerms_Visible treats as a reason to hide
                ' the field in Add mode.
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Assignments made before a model is loaded are lost; they are not stored anywhere
            ' else.
            If ItemModel IsNot Nothing Then
                ' Old value is read first so the modification record reflects the state before
                ' ChangePropertyValue is called.
                Dim oldValue As Integer = ItemModel.NoOfTerms
                ' Notification is conditional on ChangePropertyValue reporting True, the same rule
                ' as the other setters in this class.
                If ChangePropertyValue(ItemModel.NoOfTerms, value, "NoOfTerms") Then RaisePropertyChanged("NoOfTerms")
                ' Reported unconditionally once a model exists, even when the value did not
                ' change.
                PropertyModified("NoOfTerms", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup: user hook first, then the NoOfTerms language key with "No Of Terms" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property NoOfTerms_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("NoOfTerms", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("NoOfTerms", "No Of Terms")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean fields, this one can be hidden by default: in Add mode it shows only when
    ''' NoOfTerms is nonzero.
    ''' </summary>
    Public ReadOnly Property NoOfTerms_Visible As Boolean

        Get

            ' An explicit Show from user code displays the field even in Add mode with a zero
            ' value.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("NoOfTerms")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' ViewMode is read once into a local so all comparisons use the same value.
                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' Reads the NoOfTerms property, not the model directly; for example with
                        ' no ItemModel the getter gives 0 and the field hides, with a model value
                        ' of 3 it shows, and in design mode the getter gives 1 so it shows.
                        If (NoOfTerms = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                ' Unrecognised verdicts from user code hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip uses the NoOfTerms_ToolTip key, distinct from the label key, so caption and tooltip
    ''' are looked up separately.
    ''' </summary>
    Public ReadOnly Property NoOfTerms_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("NoOfTerms")
            ' A tooltip hook returning Nothing counts as empty here, because VB's = treats Nothing
            ' and "" as equal.
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("NoOfTerms_ToolTip", "Enter No Of Terms")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag bound to the OfferPayInFullOnApplications column of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "OfferPayInFullOnApplications")>
    Public Property OfferPayInFullOnApplications As Boolean
        Get
            ' Design mode and the no-model case both yield False, so the designer shows the flag
            ' unchecked.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferPayInFullOnApplications
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' The setter needs a loaded model; otherwise the call does nothing.
            If ItemModel IsNot Nothing Then
                ' Saved so PropertyModified can be told the flag's previous state.
                Dim oldValue As Boolean = ItemModel.OfferPayInFullOnApplications
                If ChangePropertyValue(ItemModel.OfferPayInFullOnApplications, value, "OfferPayInFullOnApplications") Then RaisePropertyChanged("OfferPayInFullOnApplications")
                ' Called even when the flag is set to the value it already had.
                PropertyModified("OfferPayInFullOnApplications", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caption falls back to the language string for this field's key when the user hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property OfferPayInFullOnApplications_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OfferPayInFullOnApplications", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OfferPayInFullOnApplications", "Offer Pay In Full On Applications")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Visibility here does not depend on the flag's value, since a False flag is still a
    ''' meaningful setting.
    ''' </summary>
    Public ReadOnly Property OfferPayInFullOnApplications_Visible As Boolean

        Get

            ' User code is consulted first, as for every field in this class.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OfferPayInFullOnApplications")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Each view-mode branch returns True, so only user code can hide this field by
                ' default.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        Return True
                    ElseIf vm = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any other verdict returns False.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The tooltip text is replaced by the language default whenever the hook result compares equal
    ''' to "".
    ''' </summary>
    Public ReadOnly Property OfferPayInFullOnApplications_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OfferPayInFullOnApplications")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OfferPayInFullOnApplications_ToolTip", "Enter Offer Pay In Full On Applications")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag bound to the OnBoardingRequired column of tblConfiguration.
    ''' </summary>
    <VSEditor("tblConfiguration", "OnBoardingRequired")>
    Public Property OnBoardingRequired As Boolean
        Get
            ' Design mode shows False, the same as when no model is loaded.
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OnBoardingRequired
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            ' Without an ItemModel the new value is discarded.
            If ItemModel IsNot Nothing Then
                ' Old value is recorded first so PropertyModified receives the pre-assignment
                ' state.
                Dim oldValue As Boolean = ItemModel.OnBoardingRequired
                ' Notification is sent only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.OnBoardingRequired, value, "OnBoardingRequired") Then RaisePropertyChanged("OnBoardingRequired")
                ' Modification is reported with the earlier value whether or not a notification
                ' was raised.
                PropertyModified("OnBoardingRequired", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption: user description first, else the OnBoardingRequired language string.
    ''' </summary>
    Public ReadOnly Property OnBoardingRequired_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OnBoardingRequired", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OnBoardingRequired", "On Boarding Required")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean flag, it stays visible in every view mode unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property OnBoardingRequired_Visible As Boolean

        Get

            ' User code gets the first decision.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OnBoardingRequired")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The Add, Edit and fallback branches all return True.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        Return True
                    ElseIf vm = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                ' Unknown verdicts hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip falls back to the OnBoardingRequired_ToolTip language key.
    ''' </summary>
    Public ReadOnly Property OnBoardingRequired_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OnBoardingRequired")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OnBoardingRequired_ToolTip", "Enter On Boarding Required")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Integer day count bound to the OrganisationInvoiceDueDays column; it follows the same read
    ''' and write pattern as NoOfTerms.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationInvoiceDueDays")>
    Public Property OrganisationInvoiceDueDays As Integer
        Get
            ' The designer sees 1, which keeps the field visible under the Add-mode zero rule.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationInvoiceDueDays
            Else
                ' No model reads as 0, which hides the field in Add mode when user code gives no
                ' verdict.
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Writes are ignored until a model is present.
            If ItemModel IsNot Nothing Then
                ' Pre-change value kept for the modification record.
                Dim oldValue As Integer = ItemModel.OrganisationInvoiceDueDays
                ' The change notification fires only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.OrganisationInvoiceDueDays, value, "OrganisationInvoiceDueDays") Then RaisePropertyChanged("OrganisationInvoiceDueDays")
                ' Always reported once a model exists.
                PropertyModified("OrganisationInvoiceDueDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption from the user hook or from the OrganisationInvoiceDueDays language key.
    ''' </summary>
    Public ReadOnly Property OrganisationInvoiceDueDays_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationInvoiceDueDays", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationInvoiceDueDays", "Organisation Invoice Due Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Add mode hides this field while its value is 0; Edit and every other mode show it.
    ''' </summary>
    Public ReadOnly Property OrganisationInvoiceDueDays_Visible As Boolean

        Get

            ' An explicit Show from user code overrides the zero rule.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationInvoiceDueDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' For example, a new record whose due days read 0 keeps the field hidden,
                        ' and a value of 30 shows it.
                        If (OrganisationInvoiceDueDays = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                ' Other verdicts hide it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip comes from the user hook, or from the language default when the hook result compares
    ''' equal to "".
    ''' </summary>
    Public ReadOnly Property OrganisationInvoiceDueDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationInvoiceDueDays")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationInvoiceDueDays_ToolTip", "Enter Organisation Invoice Due Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' String field bound to the OrganisationSignTandCsText column; the attribute also carries a
    ''' MaxLength of 200.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationSignTandCsText", MaxLength:=200)>
    Public Property OrganisationSignTandCsText As String
        Get
            ' Design mode shows a placeholder string naming the field, which is non-empty, so the
            ' Add-mode visibility test keeps it visible.
            If Bootstrapper.IsDesignMode Then
                Return "(OrganisationSignTandCsText Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationSignTandCsText
            Else
                ' Returns Nothing with no model; the visibility getter compares that with "",
                ' which VB treats as equal.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' The string setter also rejects Nothing values, so a binding that pushes Nothing
            ' leaves the stored text untouched; an empty string is still accepted.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The previous text is kept for the modification record.
                Dim oldValue = ItemModel.OrganisationSignTandCsText
                ' The notification is raised only on a True result from ChangePropertyValue.
                If Me.ChangePropertyValue(ItemModel.OrganisationSignTandCsText, value, "OrganisationSignTandCsText") Then Me.RaisePropertyChanged("OrganisationSignTandCsText")
                ' Reported even when the new text equals the old.
                Me.PropertyModified("OrganisationSignTandCsText", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption uses the OrganisationSignTandCsText language key when the user hook returns False.
    ''' </summary>
    Public ReadOnly Property OrganisationSignTandCsText_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationSignTandCsText", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationSignTandCsText", "Organisation Sign Tand Cs Text")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' In Add mode the field shows only when its text is non-empty; Edit and every other mode show
    ''' it unconditionally.
    ''' </summary>
    Public ReadOnly Property OrganisationSignTandCsText_Visible As Boolean

        Get

            ' User code can force Show or Hide before the text check runs.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationSignTandCsText")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' Both Nothing and "" hide the field here, so in Add mode a new record
                        ' with no text, or no model at all, keeps it hidden.
                        If (OrganisationSignTandCsText = "") Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                ' An unknown verdict hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip falls back to the OrganisationSignTandCsText_ToolTip language string.
    ''' </summary>
    Public ReadOnly Property OrganisationSignTandCsText_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationSignTandCsText")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationSignTandCsText_ToolTip", "Enter Organisation Sign Tand Cs Text")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' First of six Integer day-count fields, Term1 through Term6, each bound to its own
    ''' tblConfiguration column with identical read, write and visibility rules.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTerm1InvoiceDays")>
    Public Property OrganisationTerm1InvoiceDays As Integer
        Get
            ' The designer value 1 is nonzero, so the field stays visible in design mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationTerm1InvoiceDays
            Else
                ' No model reads as 0, which hides the field in Add mode.
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Without a model the assignment has no effect.
            If ItemModel IsNot Nothing Then
                ' Old value captured before the change for PropertyModified.
                Dim oldValue As Integer = ItemModel.OrganisationTerm1InvoiceDays
                ' Notification depends on a True result from ChangePropertyValue.
                If ChangePropertyValue(ItemModel.OrganisationTerm1InvoiceDays, value, "OrganisationTerm1InvoiceDays") Then RaisePropertyChanged("OrganisationTerm1InvoiceDays")
                ' Reported on every assignment while a model is loaded.
                PropertyModified("OrganisationTerm1InvoiceDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption: user hook, else the language string for this term field.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm1InvoiceDays_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationTerm1InvoiceDays", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationTerm1InvoiceDays", "Organisation Term 1 Invoice Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Add mode shows Term 1 only when its day count is nonzero; Edit and every other mode always
    ''' show it.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm1InvoiceDays_Visible As Boolean

        Get

            ' User code can override the zero rule with Show or Hide.
            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationTerm1InvoiceDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' For example, 0 days hides the field for a new record, while 14 days
                        ' shows it.
                        If (OrganisationTerm1InvoiceDays = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
                ' Other verdicts hide it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip falls back to this term's own _ToolTip language key.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm1InvoiceDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationTerm1InvoiceDays")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationTerm1InvoiceDays_ToolTip", "Enter Organisation Term 1 Invoice Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Term 2 day count; same pattern as Term 1 but bound to its own column.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTerm2InvoiceDays")>
    Public Property OrganisationTerm2InvoiceDays As Integer
        Get
            ' Design mode returns 1, keeping the field visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationTerm2InvoiceDays
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Ignored without a model.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.OrganisationTerm2InvoiceDays
                ' Notification only on a True result from ChangePropertyValue; PropertyModified
                ' follows regardless.
                If ChangePropertyValue(ItemModel.OrganisationTerm2InvoiceDays, value, "OrganisationTerm2InvoiceDays") Then RaisePropertyChanged("OrganisationTerm2InvoiceDays")
                PropertyModified("OrganisationTerm2InvoiceDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Term 2 from the user hook or the language lookup.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm2InvoiceDays_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationTerm2InvoiceDays", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationTerm2InvoiceDays", "Organisation Term 2 Invoice Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Term 2 is hidden in Add mode while its value is 0, and shown otherwise or in any other mode.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm2InvoiceDays_Visible As Boolean

        Get

            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationTerm2InvoiceDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' Zero is the only value that hides it; any nonzero count, including a
                        ' negative one, shows it.
                        If (OrganisationTerm2InvoiceDays = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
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
    ''' Tooltip lookup for Term 2.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm2InvoiceDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationTerm2InvoiceDays")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationTerm2InvoiceDays_ToolTip", "Enter Organisation Term 2 Invoice Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Term 3 day count, handled exactly like the other term fields.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTerm3InvoiceDays")>
    Public Property OrganisationTerm3InvoiceDays As Integer
        Get
            ' The designer sees 1; with no model, 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationTerm3InvoiceDays
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Writes without a model are dropped.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.OrganisationTerm3InvoiceDays
                ' Notification raised only when ChangePropertyValue returns True.
                If ChangePropertyValue(ItemModel.OrganisationTerm3InvoiceDays, value, "OrganisationTerm3InvoiceDays") Then RaisePropertyChanged("OrganisationTerm3InvoiceDays")
                PropertyModified("OrganisationTerm3InvoiceDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Term 3.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm3InvoiceDays_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationTerm3InvoiceDays", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationTerm3InvoiceDays", "Organisation Term 3 Invoice Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Add mode hides Term 3 at 0; user code and the Edit branch can still show it.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm3InvoiceDays_Visible As Boolean

        Get

            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationTerm3InvoiceDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' Reads through the property getter, so a missing model also counts as
                        ' zero and hides the field.
                        If (OrganisationTerm3InvoiceDays = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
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
    ''' Tooltip lookup for Term 3.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm3InvoiceDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationTerm3InvoiceDays")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationTerm3InvoiceDays_ToolTip", "Enter Organisation Term 3 Invoice Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Term 4 day count with the same model access and fallbacks as the other terms.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTerm4InvoiceDays")>
    Public Property OrganisationTerm4InvoiceDays As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationTerm4InvoiceDays
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Requires a loaded model to store the value.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.OrganisationTerm4InvoiceDays
                ' Conditional notification, followed by an unconditional PropertyModified with the
                ' old value.
                If ChangePropertyValue(ItemModel.OrganisationTerm4InvoiceDays, value, "OrganisationTerm4InvoiceDays") Then RaisePropertyChanged("OrganisationTerm4InvoiceDays")
                PropertyModified("OrganisationTerm4InvoiceDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Term 4.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm4InvoiceDays_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationTerm4InvoiceDays", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationTerm4InvoiceDays", "Organisation Term 4 Invoice Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Add mode hides Term 4 while its value is 0.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm4InvoiceDays_Visible As Boolean

        Get

            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationTerm4InvoiceDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' Any nonzero day count makes the field visible for a new record.
                        If (OrganisationTerm4InvoiceDays = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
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
    ''' Tooltip lookup for Term 4.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm4InvoiceDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationTerm4InvoiceDays")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationTerm4InvoiceDays_ToolTip", "Enter Organisation Term 4 Invoice Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Term 5 day count, same pattern as the other term fields.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTerm5InvoiceDays")>
    Public Property OrganisationTerm5InvoiceDays As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationTerm5InvoiceDays
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' No model, no write.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.OrganisationTerm5InvoiceDays
                ' Notification on a True result from ChangePropertyValue only.
                If ChangePropertyValue(ItemModel.OrganisationTerm5InvoiceDays, value, "OrganisationTerm5InvoiceDays") Then RaisePropertyChanged("OrganisationTerm5InvoiceDays")
                PropertyModified("OrganisationTerm5InvoiceDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Term 5.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm5InvoiceDays_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationTerm5InvoiceDays", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationTerm5InvoiceDays", "Organisation Term 5 Invoice Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Add-mode zero rule applies to Term 5 as to the others.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm5InvoiceDays_Visible As Boolean

        Get

            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationTerm5InvoiceDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' A value of 0 hides the field in Add mode; 1 or more shows it.
                        If (OrganisationTerm5InvoiceDays = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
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
    ''' Tooltip lookup for Term 5.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm5InvoiceDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationTerm5InvoiceDays")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationTerm5InvoiceDays_ToolTip", "Enter Organisation Term 5 Invoice Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Term 6 day count, last of the six term fields.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTerm6InvoiceDays")>
    Public Property OrganisationTerm6InvoiceDays As Integer
        Get
            ' Design mode reads 1, so the Add-mode rule keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationTerm6InvoiceDays
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Assignments before a model exists are ignored.
            If ItemModel IsNot Nothing Then
                Dim oldValue As Integer = ItemModel.OrganisationTerm6InvoiceDays
                ' Notification raised only when ChangePropertyValue reports True.
                If ChangePropertyValue(ItemModel.OrganisationTerm6InvoiceDays, value, "OrganisationTerm6InvoiceDays") Then RaisePropertyChanged("OrganisationTerm6InvoiceDays")
                PropertyModified("OrganisationTerm6InvoiceDays", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Term 6.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm6InvoiceDays_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationTerm6InvoiceDays", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationTerm6InvoiceDays", "Organisation Term 6 Invoice Days")
            End If

            Return (dsc)
        End Get
    End Property

    ''' <summary>
    ''' Term 6 is hidden in Add mode at 0 and shown otherwise.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm6InvoiceDays_Visible As Boolean

        Get

            Dim result As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("OrganisationTerm6InvoiceDays")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Dim vm As ViewModeEnum = ViewMode
                    If vm = ViewModeEnum.Add Then
                        ' Uses the property getter, so a missing model reads as 0 and hides the
                        ' field.
                        If (OrganisationTerm6InvoiceDays = 0) Then
                            Return False
                        Else
                            Return True
                        End If
                    ElseIf vm = ViewModeEnum.Edit Then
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
    ''' Tooltip lookup for Term 6.
    ''' </summary>
    Public ReadOnly Property OrganisationTerm6InvoiceDays_ToolTip As String
        Get

            Dim tt = UserDefinedToolTip("OrganisationTerm6InvoiceDays")
            If (tt = "") Then
                tt = XperiosLanguage.GetLanguageString("OrganisationTerm6InvoiceDays_ToolTip", "Enter Organisation Term 6 Invoice Days")
            End If

            Return (tt)
        End Get
    End Property

    ''' <summary>
    ''' Long text field bound to the OrganisationTermsAndConditions column; the attribute carries a
    ''' MaxLength of 10000, fifty times that of OrganisationSignTandCsText.
    ''' </summary>
    <VSEditor("tblConfiguration", "OrganisationTermsAndConditions", MaxLength:=10000)>
    Public Property OrganisationTermsAndConditions As String
        Get
            ' Design mode shows a placeholder naming the field.
            If Bootstrapper.IsDesignMode Then
                Return "(OrganisationTermsAndConditions Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OrganisationTermsAndConditions
            Else
                ' Returns Nothing when no model is loaded.
                Return Nothing
            End If
        End Get
        Set(value As String)
            ' Like the other string setter, this one ignores Nothing and needs a model; an empty
            ' string is still passed on.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' The previous text is saved for the modification record.
                Dim oldValue = ItemModel.OrganisationTermsAndConditions
                ' Notification raised only on a True result from ChangePropertyValue.
                If Me.ChangePropertyValue(ItemModel.OrganisationTermsAndConditions, value, "OrganisationTermsAndConditions") Then Me.RaisePropertyChanged("OrganisationTermsAndConditions")
                ' Reported whenever the guard passes, changed or not.
                Me.PropertyModified("OrganisationTermsAndConditions", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the terms text: user description first, else the language string with its
    ''' English default.
    ''' </summary>
    Public ReadOnly Property OrganisationTermsAndConditions_Label As String
        Get
            Dim dsc = ""
            If Not UserGetLabelDsc("OrganisationTermsAndConditions", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("OrganisationTermsAndConditions", "Organisation Terms And Conditions")
            End If

            Return (dsc)
        End Get
    End Property

End Class
