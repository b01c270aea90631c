' Exposes the event record's fields to bound views as properties with matching label, visibility,
' tooltip and formatted-text companions. Each value getter reads from a fixed sample in design
' mode, then from the loaded ItemModel, then from LKEventViewModel by field name, and finally
' returns the type's default. Each setter writes into ItemModel through ChangePropertyValue,
' raises PropertyChanged only when that call reports a change, and then calls PropertyModified
' with the previous value even when nothing changed (EvidenceDsc ignores Nothing). The companion
' properties ask a user hook first (UserGetLabelDsc, UserCodeCheckVisibility, UserDefinedToolTip,
' UserGetFormattedValue) and fall back to built-in text or rules. EvidenceDsc is loaded lazily
' through ReadEvidenceDsc, and PrimaryTeacherID_IsChecked turns the nullable teacher ID into a
' checkbox backed by AvailableTeacherLK.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)

    'Package Properties
    <VSEditor("tblEvent", "VATCode")>
    Public Property VATCode As Guid
        Get
            ' Sources are tried in a fixed order: a design-time placeholder, then the loaded
            ' ItemModel, then LKEventViewModel looked up by the same field name string used in the
            ' attribute and notifications.
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.VATCode
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Guid)("VATCode")
            End If
            ' Reached only with no design mode, no model and no LKEventViewModel; Nothing converts
            ' to the default value of the Guid type rather than a null.
            Return Nothing
        End Get
        Set(value As Guid)
            ' The setter dereferences ItemModel with no null check and has no LKEventViewModel
            ' fallback, so it needs a loaded model. The old value is read before
            ' ChangePropertyValue runs, so PropertyModified still receives the value from before
            ' the write.
            Dim oldValue = ItemModel.VATCode
            ' Only a reported change raises PropertyChanged, so writing the same value again does
            ' not notify bindings.
            If ChangePropertyValue(ItemModel.VATCode, value, "VATCode") Then
                RaisePropertyChanged("VATCode")
            End If
            ' Runs whether or not ChangePropertyValue reported a change, passing the value
            ' captured before the write.
            PropertyModified("VATCode", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim LabelDesc As String = ""
            ' When UserGetLabelDsc returns False, the caption comes from GetTextString with the
            ' field key and the built-in caption text; when it returns True, LabelDesc is returned
            ' as that call left it.
            If Not UserGetLabelDsc("VATCode", LabelDesc) Then LabelDesc = GetTextString("VATCode", "VATCode")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            ' A user hook can force Hide or Show; only Default falls through to the view-mode
            ' rule. A value outside these three cases leaves the Select without a Return, and the
            ' getter then yields False, the Boolean default.
            Select Case UserCodeCheckVisibility("VATCode")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' Both branches return True, so with no override this field shows in every
                    ' view mode.
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode_ToolTip As String
        Get
            ' A hook result of Nothing also takes the fallback, because VB's = treats a null
            ' String as equal to "".
            Dim ToolTip As String = UserDefinedToolTip("VATCode")
            If ToolTip = "" Then ToolTip = "Enter VATCode"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public Property ApplicantsRequireApproval As Boolean
        Get
            ' Same source order as VATCode; a design-time read shows the box unchecked.
            If isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ApplicantsRequireApproval
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Boolean)("ApplicantsRequireApproval")
            End If
            ' With no source, Nothing converts to False.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Needs a loaded ItemModel; the old value is read first so PropertyModified gets the
            ' value from before the write.
            Dim oldValue = ItemModel.ApplicantsRequireApproval
            If ChangePropertyValue(ItemModel.ApplicantsRequireApproval, value, "ApplicantsRequireApproval") Then
                RaisePropertyChanged("ApplicantsRequireApproval")
            End If
            PropertyModified("ApplicantsRequireApproval", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("ApplicantsRequireApproval", LabelDesc) Then LabelDesc = GetTextString("ApplicantsRequireApproval", "Applicants Require Approval")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_Visible As Boolean
        Get
            ' Only Default reaches the view-mode check, and both of its branches show the field.
            Select Case UserCodeCheckVisibility("ApplicantsRequireApproval")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property ApplicantsRequireApproval_ToolTip As String
        Get
            ' Falls back to the built-in "Enter ..." text when the hook returns an empty or null
            ' string.
            Dim ToolTip As String = UserDefinedToolTip("ApplicantsRequireApproval")
            If ToolTip = "" Then ToolTip = "Enter ApplicantsRequireApproval"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "EvidenceRequired")>
    Public Property EvidenceRequired As Boolean
        Get
            ' Same source order as the other Boolean fields; the getter returns
            ' ItemModel.EvidenceRequired directly as a Boolean.
            If isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.EvidenceRequired
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Boolean)("EvidenceRequired")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Captured before conversion, so PropertyModified receives the stored model value, not
            ' the Boolean that was written.
            Dim oldValue = ItemModel.EvidenceRequired
            ' The model keeps the requirement as EventModel.EvidenceRequiredEnum: required means
            ' with the application.
            Dim NewValue As Integer = If(value, EventModel.EvidenceRequiredEnum.WithApplication, EventModel.EvidenceRequiredEnum.No)
            ' NewValue, not the Boolean argument, goes to ChangePropertyValue, so the model is
            ' given the enum's integer value.
            If ChangePropertyValue(ItemModel.EvidenceRequired, NewValue, "EvidenceRequired") Then
                RaisePropertyChanged("EvidenceRequired")
            End If
            PropertyModified("EvidenceRequired", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property EvidenceRequired_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("EvidenceRequired", LabelDesc) Then LabelDesc = GetTextString("EvidenceRequired", "Evidence Required")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceRequired")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property EvidenceRequired_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EvidenceRequired")
            If ToolTip = "" Then ToolTip = "Enter EvidenceRequired"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public Property EvidenceDsc As String
        Get
            ' Design mode shows a fixed placeholder string so the text field is visible in the
            ' designer.
            If isDesignMode Then
                Return "(EvidenceDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                ' Lazy load: the stored text is fetched through ReadEvidenceDsc on first read, but
                ' only for records that are not newly Added and only when the text is neither read
                ' already nor being read. The Reading flag keeps a read that comes in while
                ' loading is under way from starting a second load.
                If ItemModel.ObjectState <> Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Added AndAlso ItemModel.EvidenceDsc_Read = False AndAlso ItemModel.EvidenceDsc_Reading = False Then ReadEvidenceDsc()
                ' Returned after any load, so a read made while loading is still running gets
                ' whatever the model holds at that moment.
                Return ItemModel.EvidenceDsc
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of String)("EvidenceDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Writing Nothing is ignored entirely: the model is not changed, the Modified flag is
            ' not set and PropertyModified is not called.
            If value IsNot Nothing Then
                Dim oldValue = ItemModel.EvidenceDsc
                If ChangePropertyValue(ItemModel.EvidenceDsc, value, "EvidenceDsc") Then
                    RaisePropertyChanged("EvidenceDsc")
                End If
                ' Set on every non-Nothing write, even when ChangePropertyValue reported no
                ' change.
                ItemModel.EvidenceDsc_Modified = True
                PropertyModified("EvidenceDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property EvidenceDsc_Label As String
        Get
            Dim LabelDesc As String = ""
            ' The built-in caption reads "Evidence" rather than repeating the field key.
            If Not UserGetLabelDsc("EvidenceDsc", LabelDesc) Then LabelDesc = GetTextString("EvidenceDsc", "Evidence")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EvidenceDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        ' Reading Me.EvidenceDsc goes through the getter above, so working out
                        ' visibility can itself trigger ReadEvidenceDsc. Both Nothing and "" hide
                        ' the field in read-write mode.
                        If Me.EvidenceDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property EvidenceDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("EvidenceDsc")
            If ToolTip = "" Then ToolTip = "Enter EvidenceDsc"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "PrimaryTeacherID")>
    Public Property PrimaryTeacherID As Guid?
        Get
            ' Design mode returns a parsed fixed placeholder ID, so the designer sees a value
            ' rather than an empty nullable.
            If isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PrimaryTeacherID
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Guid?)("PrimaryTeacherID")
            End If
            ' Here Nothing is a Guid? without a value, which is what the _IsChecked and _Visible
            ' properties test for.
            Return Nothing
        End Get
        Set(value As Guid?)
            ' Needs a loaded ItemModel; writing Nothing clears the teacher, which is how the
            ' unchecked checkbox clears it.
            Dim oldValue = ItemModel.PrimaryTeacherID
            If ChangePropertyValue(ItemModel.PrimaryTeacherID, value, "PrimaryTeacherID") Then
                RaisePropertyChanged("PrimaryTeacherID")
            End If
            PropertyModified("PrimaryTeacherID", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PrimaryTeacherID_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("PrimaryTeacherID", LabelDesc) Then LabelDesc = GetTextString("PrimaryTeacherID", "Primary Teacher ID")
            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Presents the optional teacher as a checkbox: checked means PrimaryTeacherID has a value.
    ''' </summary>
    Public Property PrimaryTeacherID_IsChecked As Boolean
        Get
            Return PrimaryTeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' Records whether a teacher was set before this call; this, not the requested value,
            ' is passed to PropertyModified as the old state.
            Dim HasPrimaryTeacher = PrimaryTeacherID.HasValue
            If Not value Then
                PrimaryTeacherID = Nothing
            ElseIf Me.AvailableTeacherLK.Count = 0 Then
                DisplayMessage("Select " & PrimaryTeacherID_Label, "No 'Teachers' found. Please close this form and define at least one 'Teacher' in order to select this option")
            Else
                ' Checking with teachers available assigns the first entry of AvailableTeacherLK
                ' to PrimaryTeacherID_TeacherLK. This also happens when a teacher was already set,
                ' so checking again puts the first teacher in its place.
                PrimaryTeacherID_TeacherLK = AvailableTeacherLK.Item(0)
                RaisePropertyChanged("PrimaryTeacherID_TeacherLK")
            End If
            ' Raised in every branch, including the refused one, so bindings re-read the checkbox
            ' state and the visibility that depends on PrimaryTeacherID.
            RaisePropertyChanged("PrimaryTeacherID_IsChecked")
            RaisePropertyChanged("PrimaryTeacherID_Visible")
            PropertyModified("PrimaryTeacherID_IsChecked", HasPrimaryTeacher, True)
        End Set
    End Property


    Public ReadOnly Property PrimaryTeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PrimaryTeacherID")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        ' Is Nothing on the nullable ID is True when it has no value, so the field
                        ' stays hidden in read-write mode until a teacher is chosen.
                        If PrimaryTeacherID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property PrimaryTeacherID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PrimaryTeacherID")
            If ToolTip = "" Then ToolTip = "Enter PrimaryTeacherID"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property OpenDate_Formatted As String
        Get
            Const DateFormat As String = "{0:dd-MMM-yy}"
            Dim ReturnValue As String = ""
            ' UserGetFormattedValue can supply the text itself. Otherwise the date is formatted
            ' with the current thread's UI culture: a two-digit day, the month abbreviation in
            ' that culture's language, and the last two digits of the year, joined by hyphens.
            If Not UserGetFormattedValue("OpenDate", ReturnValue) Then ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, DateFormat, OpenDate)
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblEvent", "OpenDate")>
    Public Property OpenDate As Date
        Get
            If isDesignMode Then
                ' Design mode returns a sample date written as a string, which VB converts to Date
                ' on return.
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OpenDate
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Date)("OpenDate")
            End If
            ' Nothing converts to Date.MinValue, which OpenDate_Visible treats as no date.
            Return Nothing
        End Get
        Set(value As Date)
            Dim oldValue = ItemModel.OpenDate
            If ChangePropertyValue(ItemModel.OpenDate, value, "OpenDate") Then
                RaisePropertyChanged("OpenDate")
                ' OpenDate_Formatted is derived from this value, so it is raised as well;
                ' otherwise a bound formatted text would keep showing the old date.
                RaisePropertyChanged("OpenDate_Formatted")
            End If
            PropertyModified("OpenDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property OpenDate_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("OpenDate", LabelDesc) Then LabelDesc = GetTextString("OpenDate", "Open Date")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OpenDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        ' Comparing a Date with Nothing compares it with Date.MinValue, so an
                        ' unset date, including the getter's fallback when no source exists, hides
                        ' the field in read-write mode.
                        If OpenDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property OpenDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("OpenDate")
            If ToolTip = "" Then ToolTip = "Enter OpenDate"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property CloseDate_Formatted As String
        Get
            Const DateFormat As String = "{0:dd-MMM-yy}"
            Dim ReturnValue As String = ""
            ' Same formatting rule as OpenDate_Formatted, applied to CloseDate unless the user
            ' hook supplies the text.
            If Not UserGetFormattedValue("CloseDate", ReturnValue) Then ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, DateFormat, CloseDate)
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblEvent", "CloseDate")>
    Public Property CloseDate As Date
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.CloseDate
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Date)("CloseDate")
            End If
            ' Falls back to Date.MinValue, which CloseDate_Visible reads as unset.
            Return Nothing
        End Get
        Set(value As Date)
            Dim oldValue = ItemModel.CloseDate
            ' Raising CloseDate_Formatted alongside CloseDate keeps the formatted text bound in
            ' the view in step with the date.
            If ChangePropertyValue(ItemModel.CloseDate, value, "CloseDate") Then
                RaisePropertyChanged("CloseDate")
                RaisePropertyChanged("CloseDate_Formatted")
            End If
            PropertyModified("CloseDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property CloseDate_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("CloseDate", LabelDesc) Then LabelDesc = GetTextString("CloseDate", "Close Date")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CloseDate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        ' An unset close date (Date.MinValue) hides the field in read-write mode;
                        ' other view modes always show it.
                        If CloseDate = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property CloseDate_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CloseDate")
            If ToolTip = "" Then ToolTip = "Enter CloseDate"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "OfferInstallments")>
    Public Property OfferInstallments As Boolean
        Get
            If isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OfferInstallments
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Boolean)("OfferInstallments")
            End If
            ' With no source this yields False, so the form reads as not offering installments.
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.OfferInstallments
            ' Needs a loaded ItemModel; PropertyModified below runs even when the value is
            ' unchanged.
            If ChangePropertyValue(ItemModel.OfferInstallments, value, "OfferInstallments") Then
                RaisePropertyChanged("OfferInstallments")
            End If
            PropertyModified("OfferInstallments", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property OfferInstallments_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("OfferInstallments", LabelDesc) Then LabelDesc = GetTextString("OfferInstallments", "Offer Installments")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_Visible As Boolean
        Get
            ' Only Default reaches the view-mode rule, and that rule shows this field in both
            ' branches.
            Select Case UserCodeCheckVisibility("OfferInstallments")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property OfferInstallments_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("OfferInstallments")
            If ToolTip = "" Then ToolTip = "Enter OfferInstallments"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Formatted As String
        Get
            Const DateFormat As String = "{0:dd-MMM-yy}"
            Dim ReturnValue As String = ""
            ' Formats PaymentDueBy the same way as the other dates unless UserGetFormattedValue
            ' supplies the text.
            If Not UserGetFormattedValue("PaymentDueBy", ReturnValue) Then ReturnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, DateFormat, PaymentDueBy)
            Return ReturnValue
        End Get
    End Property

    <VSEditor("tblEvent", "PaymentDueBy")>
    Public Property PaymentDueBy As Date
        Get
            If isDesignMode Then
                Return "01-Jan-2000"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.PaymentDueBy
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Date)("PaymentDueBy")
            End If
            ' Falls back to Date.MinValue, which PaymentDueBy_Visible reads as unset.
            Return Nothing
        End Get
        Set(value As Date)
            Dim oldValue = ItemModel.PaymentDueBy
            ' The formatted companion is raised only when the date actually changed.
            If ChangePropertyValue(ItemModel.PaymentDueBy, value, "PaymentDueBy") Then
                RaisePropertyChanged("PaymentDueBy")
                RaisePropertyChanged("PaymentDueBy_Formatted")
            End If
            PropertyModified("PaymentDueBy", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PaymentDueBy_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("PaymentDueBy", LabelDesc) Then LabelDesc = GetTextString("PaymentDueBy", "Payment Due By")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PaymentDueBy")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        ' Hidden in read-write mode while the due date equals Date.MinValue.
                        If PaymentDueBy = Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property PaymentDueBy_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PaymentDueBy")
            If ToolTip = "" Then ToolTip = "Enter PaymentDueBy"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "RequestExperience")>
    Public Property RequestExperience As Boolean
        Get
            If isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                ' Same source order as the other Boolean fields; LKEventViewModel is read by the
                ' field name when no model is loaded.
                Return ItemModel.RequestExperience
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Boolean)("RequestExperience")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.RequestExperience
            ' Needs a loaded ItemModel; the old value is read before the write for
            ' PropertyModified.
            If ChangePropertyValue(ItemModel.RequestExperience, value, "RequestExperience") Then
                RaisePropertyChanged("RequestExperience")
            End If
            PropertyModified("RequestExperience", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestExperience_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("RequestExperience", LabelDesc) Then LabelDesc = GetTextString("RequestExperience", "Request Experience")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property RequestExperience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestExperience")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' Both branches show the field, so only a user Hide removes it.
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestExperience_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("RequestExperience")
            If ToolTip = "" Then ToolTip = "Enter RequestExperience"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "RequestReason")>
    Public Property RequestReason As Boolean
        Get
            If isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                ' Same source order as RequestExperience; with no source the getter yields False.
                Return ItemModel.RequestReason
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Boolean)("RequestReason")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.RequestReason
            ' PropertyChanged is raised only on a reported change; PropertyModified below runs
            ' either way.
            If ChangePropertyValue(ItemModel.RequestReason, value, "RequestReason") Then
                RaisePropertyChanged("RequestReason")
            End If
            PropertyModified("RequestReason", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property RequestReason_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("RequestReason", LabelDesc) Then LabelDesc = GetTextString("RequestReason", "Request Reason")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property RequestReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequestReason")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    ' Shown in every view mode unless the user hook returns Hide.
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property RequestReason_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("RequestReason")
            If ToolTip = "" Then ToolTip = "Enter RequestReason"
            Return ToolTip
        End Get
    End Property

    <VSEditor("tblEvent", "ImageExists")>
    Public Property ImageExists As Boolean
        Get
            If isDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                ' Read straight from the model flag; this property does not look at any image
                ' data.
                Return ItemModel.ImageExists
            ElseIf LKEventViewModel IsNot Nothing Then
                Return LKEventViewModel.GetValue(Of Boolean)("ImageExists")
            End If
            Return Nothing
        End Get
        Set(value As Boolean)
            Dim oldValue = ItemModel.ImageExists
            ' Needs a loaded ItemModel; writing the flag changes only the model value, and
            ' PropertyModified below receives the value from before the write.
            If ChangePropertyValue(ItemModel.ImageExists, value, "ImageExists") Then
                RaisePropertyChanged("ImageExists")
            End If
            PropertyModified("ImageExists", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ImageExists_Label As String
        Get
            Dim LabelDesc As String = ""
            If Not UserGetLabelDsc("ImageExists", LabelDesc) Then LabelDesc = GetTextString("ImageExists", "Image Exists")
            Return LabelDesc
        End Get
    End Property

    Public ReadOnly Property ImageExists_Visible As Boolean
        Get
            ' Only a user Hide hides this field; Default shows it in every view mode.
            Select Case UserCodeCheckVisibility("ImageExists")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Default
                    If ViewMode = ViewModeEnum.ViewReadWrite Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

End Class
