' Presents one event-delegate record to a bound view. Each field of the wrapped model is read
' through a getter that returns a fixed sample in design mode or when no model is set, and
' companion getters turn that value into display text, a caption and a show-or-hide decision.
' Captions come from UserGetLabelDsc or else EnsembleViewModel.GetTextString. Formatted text comes
' from UserGetFormattedValue or else a fixed date or currency pattern, and Status codes map to
' fixed words. Visibility comes from UserCodeCheckVisibility, with its Context result settled by
' the field's own value. Nothing is cached, and GetItem is the only shown path that fetches a
' record, swapping in the new model only when the server lookup succeeds.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
''' <summary>
''' View model for one pupil's place on an event, wrapping LKEventDelegateModel. Each field is
''' exposed as a value, a _Label, a _Visible flag and, for Status, dates and amounts, a _Formatted
''' string. Every value getter checks design mode and a missing model first, so bindings never read
''' through a Nothing model.
''' </summary>
Public Class LKEventDelegateViewModel
    Inherits LKBaseViewModel
    Implements ILKEventDelegateViewModel

    ''' <summary>
    ''' Set by GetItem or by callers. Every getter reads this live, so replacing it changes all
    ''' derived values at once. Nothing switches them all to their sample values.
    ''' </summary>
    Public Property LKEventDelegateModel As LKEventDelegateModel Implements ILKEventDelegateViewModel.LKEventDelegateModel

    ''' <summary>
    ''' Declared Overrides, so base-class code that reads ID gets the model's key at run time. In
    ''' the designer, or before any successful GetItem, it gets the fixed Guid parsed here instead.
    ''' The parse runs afresh on every read and is not stored.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' isDesignMode is tested before the model, so the designer shows samples even when a
            ' model has been set. Guid fields fall back to the empty Guid.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Reached only at run time with a model present. The key is returned as stored, with
            ' no check on its content.
            Return LKEventDelegateModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the record as a whole rather than for one field. It follows the same
    ''' override-then-text-lookup order as the per-field labels, with "Event Delegate" as the
    ''' English fallback.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Label As String
        Get
            ' l starts empty and is reassigned only when UserGetLabelDsc reports no override. When
            ' it reports one, whatever l holds after that call is what the getter returns, even an
            ' empty string. Every _Label getter below relies on the same order.
            Dim l As String = ""
            ' The key is the literal "EventDelegate" because no property of that name exists for
            ' NameOf to refer to. Renaming it changes which label override and text entry are
            ' looked up.
            If Not UserGetLabelDsc("EventDelegate", l) Then l = EnsembleViewModel.GetTextString("EventDelegate", "Event Delegate")
            Return l
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility is asked again on every read, so a rule that changes at run time
    ''' takes effect the next time a binding reads this property. Nothing here remembers an earlier
    ''' answer.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Visible As Boolean
        Get
            ' This is the pattern every _Visible getter follows. Never hides and Always shows
            ' regardless of the value, and Context decides from the value. Here Context always
            ' shows, because this row has no value to test. Any other result of
            ' UserCodeCheckVisibility falls through to False.
            Select Case UserCodeCheckVisibility("EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    Return True
            End Select
            ' Any CheckVisibilityEnum value other than the three handled ones reaches this line. A
            ' newly added enum member would therefore hide this row, and every other row built the
            ' same way, until each Select Case is extended.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EventID is non-nullable, so a loaded record always yields a Guid here, never Nothing.
    ''' Callers cannot test "no event" through HasValue as they can for LeaveReason or
    ''' DiscountCodeID.
    ''' </summary>
    Public ReadOnly Property EventID As Guid Implements ILKEventDelegateViewModel.EventID
        Get
            ' OrElse short-circuits. When the designer flag is set, the model reference is not
            ' even examined, and the sample is returned whether or not a model has been assigned.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventDelegateModel.EventID
        End Get
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim l As String = ""
            ' A label override reported by UserGetLabelDsc wins. Otherwise the text comes from
            ' EnsembleViewModel.GetTextString, keyed by the property name, with the shown text
            ' passed alongside.
            If Not UserGetLabelDsc(NameOf(EventID), l) Then l = EnsembleViewModel.GetTextString(NameOf(EventID), "Event ID")
            Return l
        End Get
    End Property

    Public ReadOnly Property EventID_Visible As Boolean
        Get
            ' For non-nullable Guid fields Context always shows the row, even when the Guid is
            ' empty.
            Select Case UserCodeCheckVisibility(NameOf(EventID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' PupilID uses the same guard as ID. In the designer, and before a successful GetItem, every
    ''' instance reports the same fixed Guid. Code that groups or looks up delegates by PupilID
    ''' would see them all collide in that state.
    ''' </summary>
    Public ReadOnly Property PupilID As Guid Implements ILKEventDelegateViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventDelegateModel.PupilID
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim l As String = ""
            ' The first argument is the lookup key and the second is only the English fallback.
            ' Renaming PupilID changes the NameOf key, and so which override and text entry are
            ' found, while the fallback text stays "Pupil ID".
            If Not UserGetLabelDsc(NameOf(PupilID), l) Then l = EnsembleViewModel.GetTextString(NameOf(PupilID), "Pupil ID")
            Return l
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only the key is returned. This class produces no name, caption text or formatted value for
    ''' the debtor.
    ''' </summary>
    Public ReadOnly Property Debtor As Guid Implements ILKEventDelegateViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventDelegateModel.Debtor
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor), l) Then l = EnsembleViewModel.GetTextString(NameOf(Debtor), "Debtor")
            Return l
        End Get
    End Property

    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Booker is read independently of Debtor. Nothing here compares the two keys or requires
    ''' either to be set.
    ''' </summary>
    Public ReadOnly Property Booker As Guid Implements ILKEventDelegateViewModel.Booker
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventDelegateModel.Booker
        End Get
    End Property

    Public ReadOnly Property Booker_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Booker), l) Then l = EnsembleViewModel.GetTextString(NameOf(Booker), "Booker")
            Return l
        End Get
    End Property

    Public ReadOnly Property Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Status As String Implements ILKEventDelegateViewModel.Status
        Get
            ' The design-time sample is "A", so Status_Formatted shows "Active" in the designer.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "A"
            ' At run time the model's string is returned untouched. A code with surrounding
            ' spaces, or one in another letter case under the default Option Compare Binary,
            ' matches no Case in Status_Formatted and formats as empty text.
            Return LKEventDelegateModel.Status
        End Get
    End Property

    ''' <summary>
    ''' As an example, a model Status of "W" passes the null test, matches Case "W" and yields
    ''' "Waiting List". A Status of "X" falls to Case Else and yields "". Status is read through its
    ''' own getter, so the design-mode sample drives this text too.
    ''' </summary>
    Public ReadOnly Property Status_Formatted As String
        Get
            Dim f As String = ""
            ' A user formatted value, when UserGetFormattedValue reports one, replaces the
            ' built-in text entirely, including for a null Status.
            If Not UserGetFormattedValue(NameOf(Status), f) Then
                ' This branch and Case Else both produce "". A null code and an unrecognised code
                ' therefore look identical to the view.
                If Status Is Nothing Then
                    f = ""
                Else
                    ' Codes map to fixed English text that is not passed through GetTextString. An
                    ' unknown code, like a null one, gives an empty string.
                    Select Case Status
                        Case "A"
                            f = "Active"
                        Case "C"
                            f = "Cancelled"
                        Case "E"
                            f = "Evaluation Required"
                        Case "I"
                            f = "Invited from Waiting List"
                        Case "M"
                            f = "Modification Requested"
                        Case "O"
                            f = "OfferedPlace"
                        Case "P"
                            f = "Rejected - Pending Cancellation"
                        Case "R"
                            f = "RequestedCancellation"
                        Case "W"
                            f = "Waiting List"
                        Case Else
                            f = ""
                    End Select
                End If
            End If
            ' When a user override was found, f is returned exactly as UserGetFormattedValue left
            ' it, even if it is empty. The built-in mapping is then not consulted at all.
            Return f
        End Get
    End Property

    Public ReadOnly Property Status_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Status), l) Then l = EnsembleViewModel.GetTextString(NameOf(Status), "Status")
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Context tests only whether any code is present, not whether Status_Formatted has text. An
    ''' unknown code such as "X" therefore keeps the row visible while its formatted text is empty.
    ''' </summary>
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Status))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' In Visual Basic a Nothing string compares equal to "", so Context hides the
                    ' row both for a null and for an empty Status.
                    If Status = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property StartDate As Date Implements ILKEventDelegateViewModel.StartDate
        Get
            ' Sample date for the designer. At run time non-nullable dates come straight from the
            ' model.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return New Date(2000, 1, 1)
            ' Returned without any check. A model date left at its default comes through as
            ' Date.MinValue, which StartDate_Formatted would render as "01-Jan-01" under an en-GB
            ' UI culture if Always forced the row to show.
            Return LKEventDelegateModel.StartDate
        End Get
    End Property

    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim f As String = ""
            ' Dates are formatted with CurrentUICulture, while amounts use the current culture, so
            ' the two can differ when the UI language and regional settings differ. dd-MMM-yy
            ' gives a two-digit day, the month abbreviation in that culture and a two-digit year.
            If Not UserGetFormattedValue(NameOf(StartDate), f) Then f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            ' With the design sample, 1 January 2000 under an en-GB UI culture gives "01-Jan-00".
            ' Under a French UI culture the month part becomes that culture's abbreviation,
            ' "janv.", and the day and year digits are unchanged.
            Return f
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(StartDate), l) Then l = EnsembleViewModel.GetTextString(NameOf(StartDate), "Start Date")
            Return l
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' Comparing a Date with Nothing tests for the default Date (Date.MinValue), so
                    ' only an unset start date is hidden under Context.
                    If StartDate = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property FinishDate As Date? Implements ILKEventDelegateViewModel.FinishDate
        Get
            ' The design sample is a real date, so FinishDate_Formatted and Context visibility
            ' both show a value in the designer. At run time an empty model value stays Nothing.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return New Date(2000, 1, 1)
            ' A present value is handed back as the same Date?, and an absent one falls through to
            ' Nothing. At run time this view model never invents a finish date.
            If LKEventDelegateModel.FinishDate.HasValue Then Return LKEventDelegateModel.FinishDate
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property FinishDate_Formatted As String
        Get
            Dim f As String = ""
            ' The user override is checked before HasValue, so a user formatted value is shown
            ' even when there is no finish date.
            If Not UserGetFormattedValue(NameOf(FinishDate), f) Then
                ' With no date the formatted text stays empty instead of showing a default date.
                If FinishDate.HasValue Then
                    ' Passing a Date? that has a value boxes it as its underlying Date. The
                    ' dd-MMM-yy pattern then applies exactly as it does for StartDate.
                    f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
                End If
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property FinishDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(FinishDate), l) Then l = EnsembleViewModel.GetTextString(NameOf(FinishDate), "Finish Date")
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Context tests HasValue here rather than comparing with Nothing. Unlike StartDate, a stored
    ''' Date.MinValue would still show, and only a truly absent finish date hides the row.
    ''' </summary>
    Public ReadOnly Property FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FinishDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not FinishDate.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Follows the nullable-date pattern of FinishDate. A real sample date is used in the designer,
    ''' and at run time the model's value is kept, including Nothing.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate As Date? Implements ILKEventDelegateViewModel.LeaveRequestDate
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return New Date(2000, 1, 1)
            If LKEventDelegateModel.LeaveRequestDate.HasValue Then Return LKEventDelegateModel.LeaveRequestDate
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(LeaveRequestDate), f) Then
                ' A missing leave request date leaves f at its initial "", which is why f is
                ' initialised before the branches rather than in them.
                If LeaveRequestDate.HasValue Then
                    f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
                End If
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LeaveRequestDate), l) Then l = EnsembleViewModel.GetTextString(NameOf(LeaveRequestDate), "Leave Request Date")
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Under Always the row shows even when there is no leave request date.
    ''' LeaveRequestDate_Formatted is then empty, so the caption appears beside blank text.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LeaveRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not LeaveRequestDate.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo As String Implements ILKEventDelegateViewModel.LeaveRequestInfo
        Get
            ' Design samples for text fields are non-empty, so Context shows these rows in the
            ' designer.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "(LeaveRequestInfo Value)"
            ' Returned as stored, so it may be Nothing. The view model does not turn that into "",
            ' and a binding can receive a null string here.
            Return LKEventDelegateModel.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LeaveRequestInfo), l) Then l = EnsembleViewModel.GetTextString(NameOf(LeaveRequestInfo), "Leave Request Info")
            Return l
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LeaveRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' A Nothing string equals "" in Visual Basic, so both a null and an empty
                    ' LeaveRequestInfo hide the row under Context.
                    If LeaveRequestInfo = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Free text kept apart from LeaveReason, which is a key. Their Context rules are independent,
    ''' so the text can show while the key's row is hidden, and the other way round.
    ''' </summary>
    Public ReadOnly Property LeaveReasonInfo As String Implements ILKEventDelegateViewModel.LeaveReasonInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "(LeaveReasonInfo Value)"
            Return LKEventDelegateModel.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LeaveReasonInfo), l) Then l = EnsembleViewModel.GetTextString(NameOf(LeaveReasonInfo), "Leave Reason Info")
            Return l
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If LeaveReasonInfo = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LeaveReason As Guid? Implements ILKEventDelegateViewModel.LeaveReason
        Get
            ' At design time this returns the empty Guid as a value, so HasValue is True and
            ' Context shows the row. At run time a missing model value stays Nothing and hides it.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.LeaveReason.HasValue Then Return LKEventDelegateModel.LeaveReason
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LeaveReason_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LeaveReason), l) Then l = EnsembleViewModel.GetTextString(NameOf(LeaveReason), "Leave Reason")
            Return l
        End Get
    End Property

    Public ReadOnly Property LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not LeaveReason.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Date returned here can carry a time of day. ApplicationDateTime_Formatted drops it
    ''' through the shared dd-MMM-yy pattern.
    ''' </summary>
    Public ReadOnly Property ApplicationDateTime As Date Implements ILKEventDelegateViewModel.ApplicationDateTime
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return New Date(2000, 1, 1)
            Return LKEventDelegateModel.ApplicationDateTime
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_Formatted As String
        Get
            Dim f As String = ""
            ' Two applications on the same day but at different times format identically, for
            ' example both as "01-Jan-00" for the design sample under en-GB. The time remains
            ' available through ApplicationDateTime itself.
            If Not UserGetFormattedValue(NameOf(ApplicationDateTime), f) Then f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            Return f
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ApplicationDateTime), l) Then l = EnsembleViewModel.GetTextString(NameOf(ApplicationDateTime), "Application Date Time")
            Return l
        End Get
    End Property

    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' Only an exact Date.MinValue hides the row under Context. Any other value
                    ' shows it, including the designer's sample and a time later on that first
                    ' day.
                    If ApplicationDateTime = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ApplicationRef As String Implements ILKEventDelegateViewModel.ApplicationRef
        Get
            ' In the designer every text field shows its own name in parentheses. That makes each
            ' bound field identifiable in a preview, and being non-empty it also satisfies the
            ' Context test.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "(ApplicationRef Value)"
            Return LKEventDelegateModel.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ApplicationRef), l) Then l = EnsembleViewModel.GetTextString(NameOf(ApplicationRef), "Application Ref")
            Return l
        End Get
    End Property

    Public ReadOnly Property ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If ApplicationRef = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable key, so a record with no discount code returns Nothing and the row hides under
    ''' Context. DiscountCodeAmt further down is a separate non-nullable amount whose Context rule
    ''' tests for zero instead.
    ''' </summary>
    Public ReadOnly Property DiscountCodeID As Guid? Implements ILKEventDelegateViewModel.DiscountCodeID
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.DiscountCodeID.HasValue Then Return LKEventDelegateModel.DiscountCodeID
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeID), l) Then l = EnsembleViewModel.GetTextString(NameOf(DiscountCodeID), "Discount Code ID")
            Return l
        End Get
    End Property

    Public ReadOnly Property DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not DiscountCodeID.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 and Bursary2 are read independently. Nothing here requires Bursary1 to be set
    ''' before Bursary2, so either row can show without the other.
    ''' </summary>
    Public ReadOnly Property Bursary1 As Guid? Implements ILKEventDelegateViewModel.Bursary1
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.Bursary1.HasValue Then Return LKEventDelegateModel.Bursary1
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary1), l) Then l = EnsembleViewModel.GetTextString(NameOf(Bursary1), "Bursary 1")
            Return l
        End Get
    End Property

    Public ReadOnly Property Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not Bursary1.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary2 As Guid? Implements ILKEventDelegateViewModel.Bursary2
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.Bursary2.HasValue Then Return LKEventDelegateModel.Bursary2
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Bursary2_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary2), l) Then l = EnsembleViewModel.GetTextString(NameOf(Bursary2), "Bursary 2")
            Return l
        End Get
    End Property

    Public ReadOnly Property Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not Bursary2.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable like EventID. Its Context branch below shows the row without testing the value.
    ''' </summary>
    Public ReadOnly Property VATCode As Guid Implements ILKEventDelegateViewModel.VATCode
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventDelegateModel.VATCode
        End Get
    End Property

    Public ReadOnly Property VATCode_Label As String
        Get
            Dim l As String = ""
            ' The fallback text here has no space, unlike most other labels. A label override or
            ' text entry replaces it.
            If Not UserGetLabelDsc(NameOf(VATCode), l) Then l = EnsembleViewModel.GetTextString(NameOf(VATCode), "VATCode")
            Return l
        End Get
    End Property

    Public ReadOnly Property VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' No value test is made for the VAT code. Only a Never result, or a result
                    ' none of these cases lists, hides the row.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property VATRate As Single Implements ILKEventDelegateViewModel.VATRate
        Get
            ' The design sample is 1 for the VAT rate and every amount, so Context shows them in
            ' the designer and currency formatting has a non-zero figure.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            ' Returned unscaled and unrounded, exactly as the model's Single holds it. No
            ' _Formatted text is produced for it in this class, so any display formatting comes
            ' from the binding.
            Return LKEventDelegateModel.VATRate
        End Get
    End Property

    Public ReadOnly Property VATRate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(VATRate), l) Then l = EnsembleViewModel.GetTextString(NameOf(VATRate), "VATRate")
            Return l
        End Get
    End Property

    Public ReadOnly Property VATRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' Nothing for a Single is 0, so under Context a zero VAT rate is hidden the
                    ' same as an unset one.
                    If VATRate = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Amounts are Decimal, so cents stay exact. The design sample 1 appears in
    ''' DepositAmt_Formatted as "£1.00" under an en-GB current culture.
    ''' </summary>
    Public ReadOnly Property DepositAmt As Decimal Implements ILKEventDelegateViewModel.DepositAmt
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.DepositAmt
        End Get
    End Property

    Public ReadOnly Property DepositAmt_Formatted As String
        Get
            Dim f As String = ""
            ' "{0:c}" is given no format provider, so it follows the thread's current culture
            ' rather than CurrentUICulture. For example, 12.5 under en-GB gives "£12.50", and the
            ' symbol, separators and negative form change with that culture.
            If Not UserGetFormattedValue(NameOf(DepositAmt), f) Then f = String.Format("{0:c}", DepositAmt)
            Return f
        End Get
    End Property

    Public ReadOnly Property DepositAmt_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DepositAmt), l) Then l = EnsembleViewModel.GetTextString(NameOf(DepositAmt), "Deposit Amt")
            Return l
        End Get
    End Property

    Public ReadOnly Property DepositAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepositAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' Nothing for a Decimal is 0, so under Context a genuine zero deposit is
                    ' hidden and cannot be told apart from an unset one. The same holds for every
                    ' amount below.
                    If DepositAmt = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DepositDiscountCodeAmt As Decimal Implements ILKEventDelegateViewModel.DepositDiscountCodeAmt
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.DepositDiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property DepositDiscountCodeAmt_Formatted As String
        Get
            Dim f As String = ""
            ' Uses the same current-culture currency pattern as DepositAmt_Formatted. For example,
            ' 2.5 under en-US gives "$2.50".
            If Not UserGetFormattedValue(NameOf(DepositDiscountCodeAmt), f) Then f = String.Format("{0:c}", DepositDiscountCodeAmt)
            Return f
        End Get
    End Property

    Public ReadOnly Property DepositDiscountCodeAmt_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DepositDiscountCodeAmt), l) Then l = EnsembleViewModel.GetTextString(NameOf(DepositDiscountCodeAmt), "Deposit Discount Code Amt")
            Return l
        End Get
    End Property

    Public ReadOnly Property DepositDiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepositDiscountCodeAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If DepositDiscountCodeAmt = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each deposit amount is read straight from the model. This class adds, subtracts or checks
    ''' none of them against DepositAmt.
    ''' </summary>
    Public ReadOnly Property DepositBursary1Amt As Decimal Implements ILKEventDelegateViewModel.DepositBursary1Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.DepositBursary1Amt
        End Get
    End Property

    Public ReadOnly Property DepositBursary1Amt_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(DepositBursary1Amt), f) Then f = String.Format("{0:c}", DepositBursary1Amt)
            Return f
        End Get
    End Property

    Public ReadOnly Property DepositBursary1Amt_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DepositBursary1Amt), l) Then l = EnsembleViewModel.GetTextString(NameOf(DepositBursary1Amt), "Deposit Bursary 1Amt")
            Return l
        End Get
    End Property

    Public ReadOnly Property DepositBursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepositBursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If DepositBursary1Amt = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DepositBursary2Amt As Decimal Implements ILKEventDelegateViewModel.DepositBursary2Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.DepositBursary2Amt
        End Get
    End Property

    Public ReadOnly Property DepositBursary2Amt_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(DepositBursary2Amt), f) Then f = String.Format("{0:c}", DepositBursary2Amt)
            Return f
        End Get
    End Property

    Public ReadOnly Property DepositBursary2Amt_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DepositBursary2Amt), l) Then l = EnsembleViewModel.GetTextString(NameOf(DepositBursary2Amt), "Deposit Bursary 2Amt")
            Return l
        End Get
    End Property

    Public ReadOnly Property DepositBursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepositBursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If DepositBursary2Amt = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DepositGoodsValue and DepositVATValue are not derived from VATRate or from each other here.
    ''' Each figure shown is the model's own.
    ''' </summary>
    Public ReadOnly Property DepositGoodsValue As Decimal Implements ILKEventDelegateViewModel.DepositGoodsValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.DepositGoodsValue
        End Get
    End Property

    Public ReadOnly Property DepositGoodsValue_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(DepositGoodsValue), f) Then f = String.Format("{0:c}", DepositGoodsValue)
            Return f
        End Get
    End Property

    Public ReadOnly Property DepositGoodsValue_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DepositGoodsValue), l) Then l = EnsembleViewModel.GetTextString(NameOf(DepositGoodsValue), "Deposit Goods Value")
            Return l
        End Get
    End Property

    Public ReadOnly Property DepositGoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepositGoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If DepositGoodsValue = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DepositVATValue As Decimal Implements ILKEventDelegateViewModel.DepositVATValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.DepositVATValue
        End Get
    End Property

    Public ReadOnly Property DepositVATValue_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(DepositVATValue), f) Then f = String.Format("{0:c}", DepositVATValue)
            Return f
        End Get
    End Property

    Public ReadOnly Property DepositVATValue_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DepositVATValue), l) Then l = EnsembleViewModel.GetTextString(NameOf(DepositVATValue), "Deposit VATValue")
            Return l
        End Get
    End Property

    Public ReadOnly Property DepositVATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepositVATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If DepositVATValue = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so under Context the row hides until the model carries a deposit invoice
    ''' transaction. In the designer the parsed sample Guid is a value, and the row shows.
    ''' </summary>
    Public ReadOnly Property DepositInvoiceTransID As Guid? Implements ILKEventDelegateViewModel.DepositInvoiceTransID
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.DepositInvoiceTransID.HasValue Then Return LKEventDelegateModel.DepositInvoiceTransID
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DepositInvoiceTransID), l) Then l = EnsembleViewModel.GetTextString(NameOf(DepositInvoiceTransID), "Deposit Invoice Trans ID")
            Return l
        End Get
    End Property

    Public ReadOnly Property DepositInvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DepositInvoiceTransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not DepositInvoiceTransID.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Fee and the discount and bursary amounts below are each passed through individually. No net
    ''' figure is computed from them in this class.
    ''' </summary>
    Public ReadOnly Property Fee As Decimal Implements ILKEventDelegateViewModel.Fee
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.Fee
        End Get
    End Property

    Public ReadOnly Property Fee_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(Fee), f) Then f = String.Format("{0:c}", Fee)
            Return f
        End Get
    End Property

    Public ReadOnly Property Fee_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Fee), l) Then l = EnsembleViewModel.GetTextString(NameOf(Fee), "Fee")
            Return l
        End Get
    End Property

    Public ReadOnly Property Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Fee))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' Only an exact zero hides the row under Context. A negative fee is non-zero
                    ' and shows, formatted with the culture's negative currency pattern.
                    If Fee = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt As Decimal Implements ILKEventDelegateViewModel.DiscountCodeAmt
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(DiscountCodeAmt), f) Then f = String.Format("{0:c}", DiscountCodeAmt)
            Return f
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(DiscountCodeAmt), l) Then l = EnsembleViewModel.GetTextString(NameOf(DiscountCodeAmt), "Discount Code Amt")
            Return l
        End Get
    End Property

    Public ReadOnly Property DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DiscountCodeAmt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If DiscountCodeAmt = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt As Decimal Implements ILKEventDelegateViewModel.Bursary1Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            ' Independent of Bursary1. A non-zero amount can show while Bursary1 is Nothing and
            ' its row is hidden, because each row is tested on its own value.
            Return LKEventDelegateModel.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(Bursary1Amt), f) Then f = String.Format("{0:c}", Bursary1Amt)
            Return f
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary1Amt), l) Then l = EnsembleViewModel.GetTextString(NameOf(Bursary1Amt), "Bursary 1Amt")
            Return l
        End Get
    End Property

    Public ReadOnly Property Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' A bursary amount of zero hides this row under Context even when Bursary1
                    ' itself is set and its row is shown.
                    If Bursary1Amt = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt As Decimal Implements ILKEventDelegateViewModel.Bursary2Amt
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(Bursary2Amt), f) Then f = String.Format("{0:c}", Bursary2Amt)
            Return f
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(Bursary2Amt), l) Then l = EnsembleViewModel.GetTextString(NameOf(Bursary2Amt), "Bursary 2Amt")
            Return l
        End Get
    End Property

    Public ReadOnly Property Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Bursary2Amt = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property GoodsValue As Decimal Implements ILKEventDelegateViewModel.GoodsValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.GoodsValue
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(GoodsValue), f) Then f = String.Format("{0:c}", GoodsValue)
            Return f
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(GoodsValue), l) Then l = EnsembleViewModel.GetTextString(NameOf(GoodsValue), "Goods Value")
            Return l
        End Get
    End Property

    Public ReadOnly Property GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GoodsValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If GoodsValue = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Paired with GoodsValue the same way DepositVATValue is paired with DepositGoodsValue.
    ''' Neither is recalculated from VATRate here.
    ''' </summary>
    Public ReadOnly Property VATValue As Decimal Implements ILKEventDelegateViewModel.VATValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            Return LKEventDelegateModel.VATValue
        End Get
    End Property

    Public ReadOnly Property VATValue_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(VATValue), f) Then f = String.Format("{0:c}", VATValue)
            Return f
        End Get
    End Property

    Public ReadOnly Property VATValue_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(VATValue), l) Then l = EnsembleViewModel.GetTextString(NameOf(VATValue), "VATValue")
            Return l
        End Get
    End Property

    Public ReadOnly Property VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VATValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If VATValue = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID As Guid? Implements ILKEventDelegateViewModel.InvoiceTransID
        Get
            ' Paired with DepositInvoiceTransID. One record can carry a deposit transaction, a
            ' main one, both or neither, and each row is decided separately under Context.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.InvoiceTransID.HasValue Then Return LKEventDelegateModel.InvoiceTransID
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(InvoiceTransID), l) Then l = EnsembleViewModel.GetTextString(NameOf(InvoiceTransID), "Invoice Trans ID")
            Return l
        End Get
    End Property

    Public ReadOnly Property InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InvoiceTransID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not InvoiceTransID.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InterestSource As Guid? Implements ILKEventDelegateViewModel.InterestSource
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.InterestSource.HasValue Then Return LKEventDelegateModel.InterestSource
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InterestSource_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(InterestSource), l) Then l = EnsembleViewModel.GetTextString(NameOf(InterestSource), "Interest Source")
            Return l
        End Get
    End Property

    Public ReadOnly Property InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InterestSource))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not InterestSource.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKEventDelegateViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKEventDelegateModel.AdditionalInformationForm.HasValue Then Return LKEventDelegateModel.AdditionalInformationForm
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(AdditionalInformationForm), l) Then l = EnsembleViewModel.GetTextString(NameOf(AdditionalInformationForm), "Additional Information Form")
            Return l
        End Get
    End Property

    Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not AdditionalInformationForm.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' OfferDate, InviteDate and ChangeRequestDate follow the FinishDate pattern: HasValue drives
    ''' both _Formatted and Context visibility. When no user formatted value intervenes, a row shown
    ''' under Context always has non-empty formatted text.
    ''' </summary>
    Public ReadOnly Property OfferDate As Date? Implements ILKEventDelegateViewModel.OfferDate
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return New Date(2000, 1, 1)
            ' Status_Formatted maps "O" to an offered place, but this class does not tie OfferDate
            ' to that code. The date shows whenever it has a value, whatever the Status.
            If LKEventDelegateModel.OfferDate.HasValue Then Return LKEventDelegateModel.OfferDate
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OfferDate_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(OfferDate), f) Then
                If OfferDate.HasValue Then
                    f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
                End If
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property OfferDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(OfferDate), l) Then l = EnsembleViewModel.GetTextString(NameOf(OfferDate), "Offer Date")
            Return l
        End Get
    End Property

    Public ReadOnly Property OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(OfferDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not OfferDate.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property InviteDate As Date? Implements ILKEventDelegateViewModel.InviteDate
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return New Date(2000, 1, 1)
            ' Likewise, InviteDate is not checked against Status "I". A record can show an invite
            ' date under any Status, or lack one while its Status is "I".
            If LKEventDelegateModel.InviteDate.HasValue Then Return LKEventDelegateModel.InviteDate
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property InviteDate_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(InviteDate), f) Then
                If InviteDate.HasValue Then
                    f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteDate)
                End If
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property InviteDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(InviteDate), l) Then l = EnsembleViewModel.GetTextString(NameOf(InviteDate), "Invite Date")
            Return l
        End Get
    End Property

    Public ReadOnly Property InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InviteDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not InviteDate.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate As Date? Implements ILKEventDelegateViewModel.ChangeRequestDate
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return New Date(2000, 1, 1)
            ' ChangeRequestDate and ChangeRequestInfo are independent rows. Either can show under
            ' Context without the other, and neither is linked to Status "M".
            If LKEventDelegateModel.ChangeRequestDate.HasValue Then Return LKEventDelegateModel.ChangeRequestDate
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Formatted As String
        Get
            Dim f As String = ""
            If Not UserGetFormattedValue(NameOf(ChangeRequestDate), f) Then
                If ChangeRequestDate.HasValue Then
                    f = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ChangeRequestDate)
                End If
            End If
            Return f
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ChangeRequestDate), l) Then l = EnsembleViewModel.GetTextString(NameOf(ChangeRequestDate), "Change Request Date")
            Return l
        End Get
    End Property

    Public ReadOnly Property ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ChangeRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If Not ChangeRequestDate.HasValue Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo As String Implements ILKEventDelegateViewModel.ChangeRequestInfo
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "(ChangeRequestInfo Value)"
            Return LKEventDelegateModel.ChangeRequestInfo
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ChangeRequestInfo), l) Then l = EnsembleViewModel.GetTextString(NameOf(ChangeRequestInfo), "Change Request Info")
            Return l
        End Get
    End Property

    Public ReadOnly Property ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ChangeRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' A string of spaces is not equal to "". Whitespace-only text therefore keeps
                    ' the row visible under Context, and the same holds for the other string
                    ' fields.
                    If ChangeRequestInfo = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property EventDsc As String Implements ILKEventDelegateViewModel.EventDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "(EventDsc Value)"
            ' Taken from the model's own EventDsc field, not looked up from EventID. The two
            ' values come from the model as they are.
            Return LKEventDelegateModel.EventDsc
        End Get
    End Property

    Public ReadOnly Property EventDsc_Label As String
        Get
            Dim l As String = ""
            ' The label default is "Event" although the value is the event's description text.
            If Not UserGetLabelDsc(NameOf(EventDsc), l) Then l = EnsembleViewModel.GetTextString(NameOf(EventDsc), "Event")
            Return l
        End Get
    End Property

    Public ReadOnly Property EventDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EventDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If EventDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType As Guid Implements ILKEventDelegateViewModel.ServiceType
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKEventDelegateModel.ServiceType
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(ServiceType), l) Then l = EnsembleViewModel.GetTextString(NameOf(ServiceType), "Service Type")
            Return l
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' ServiceType is a non-nullable Guid, so Context always shows it, including
                    ' when it is empty.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FirstName and LastName are separate rows with separate Context rules. A delegate with only a
    ''' last name shows just that row.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKEventDelegateViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "(FirstName Value)"
            Return LKEventDelegateModel.FirstName
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(FirstName), l) Then l = EnsembleViewModel.GetTextString(NameOf(FirstName), "First Name")
            Return l
        End Get
    End Property

    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If FirstName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property LastName As String Implements ILKEventDelegateViewModel.LastName
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return "(LastName Value)"
            Return LKEventDelegateModel.LastName
        End Get
    End Property

    Public ReadOnly Property LastName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LastName), l) Then l = EnsembleViewModel.GetTextString(NameOf(LastName), "Last Name")
            Return l
        End Get
    End Property

    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If LastName = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKEventDelegateViewModel.BlockAllCommunication
        Get
            ' The design sample is False rather than a placeholder, so the designer shows the
            ' unblocked state.
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return False
            Return LKEventDelegateModel.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(BlockAllCommunication), l) Then l = EnsembleViewModel.GetTextString(NameOf(BlockAllCommunication), "Block All Communication")
            Return l
        End Get
    End Property

    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' Context always shows a Boolean row, for False as well as True.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property TransValue As Decimal Implements ILKEventDelegateViewModel.TransValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            ' Unlike the other amounts, the model's property is nullable, so a loaded model
            ' without a TransValue gives 0. Design mode and a missing model skip that read.
            Return LKEventDelegateModel.TransValue.GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            Dim f As String = ""
            ' With a loaded model whose TransValue is empty, this shows a zero amount, such as
            ' "£0.00" under en-GB. Meanwhile TransValue_Visible hides the row under Context, so
            ' the zero text appears only under Always.
            If Not UserGetFormattedValue(NameOf(TransValue), f) Then f = String.Format("{0:c}", TransValue)
            Return f
        End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(TransValue), l) Then l = EnsembleViewModel.GetTextString(NameOf(TransValue), "Trans Value")
            Return l
        End Get
    End Property

    Public ReadOnly Property TransValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TransValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    ' A zero transaction value hides the row under Context, the same as the other
                    ' amounts.
                    If TransValue = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property PaidValue As Decimal Implements ILKEventDelegateViewModel.PaidValue
        Get
            If Bootstrapper.isDesignMode OrElse LKEventDelegateModel Is Nothing Then Return 1
            ' Like TransValue, the model's property is nullable, so a loaded model without a
            ' PaidValue gives 0.
            Return LKEventDelegateModel.PaidValue.GetValueOrDefault()
        End Get
    End Property

    Public ReadOnly Property PaidValue_Formatted As String
        Get
            Dim f As String = ""
            ' PaidValue and TransValue are formatted independently. No outstanding balance is
            ' derived from them in this class.
            If Not UserGetFormattedValue(NameOf(PaidValue), f) Then f = String.Format("{0:c}", PaidValue)
            Return f
        End Get
    End Property

    Public ReadOnly Property PaidValue_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(PaidValue), l) Then l = EnsembleViewModel.GetTextString(NameOf(PaidValue), "Paid Value")
            Return l
        End Get
    End Property

    Public ReadOnly Property PaidValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PaidValue))
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Context
                    If PaidValue = Nothing Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' The abbreviation from GetAbbrv wins. Nothing and "" both compare equal to "" in Visual
    ''' Basic, so either one falls back to an abbreviation built from DisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is consulted afresh on every read, and its result is not stored. A change
            ' in what it returns is seen on the next read.
            Dim ad As String = GetAbbrv()
            ' DisplayName, and with it GetDisplayName, is evaluated only when GetAbbrv gives
            ' Nothing or "". Whatever CoreFunctions.GetAbbreviation returns for that display name
            ' is passed straight back without further checks.
            If ad = "" Then ad = CoreFunctions.GetAbbreviation(DisplayName)
            Return ad
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' There is no fallback here. Whatever GetDisplayName returns, including Nothing, is
            ' passed on, and AbbrvDsc builds its fallback from this value.
            Dim dn As String = GetDisplayName()
            Return dn
        End Get
    End Property

    ''' <summary>
    ''' Loads one record by ID from the server. On failure it returns the server's reply and leaves
    ''' the current model unchanged. On success it replaces the model and returns a new
    ''' ServerReplyContext.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created for each call, and the class keeps no reference to it afterwards.
        ' If two calls overlap, the model ends up as whichever lookup finishes last, not the one
        ' started last.
        Dim dp As New EventDelegateProxy()
        ' ID here is the method's parameter, which shadows the ID property, so the lookup uses the
        ' caller's key rather than the loaded record's. If the awaited call throws, the exception
        ' surfaces through the returned task and the model is left unchanged.
        Dim c = Await dp.EventDelegateLookupItemAsync(ID, False)
        ' Returning before the assignment keeps the previously loaded record, or the design and
        ' empty samples, when the lookup fails.
        If Not c.Success Then Return c.ToServerReplyContext
        ' The model is replaced as a whole, so every value, label-independent format and Context
        ' visibility now reflects the new record.
        LKEventDelegateModel = c.Model
        ' A fresh ServerReplyContext is returned rather than one built from c. On success, nothing
        ' from the lookup reply beyond its Model reaches the caller.
        Return New ServerReplyContext
    End Function

End Class
