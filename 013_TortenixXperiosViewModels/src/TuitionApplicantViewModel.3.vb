' Exposes the fields of a tuition applicant record as bindable properties over ItemModel, some
' overriding PupilActivityViewModel members and others adding label, tooltip, visibility, checkbox
' and formatted companions. Each getter checks in order: design mode, then ItemModel, then
' LKTuitionApplicantViewModel looked up by the property name as a string. Each setter writes
' through ChangePropertyValue and notifies the property and the companions that depend on it. It
' then flags ItemModel, this view model and, when attached, ParentCollection as modified, and
' reports the earlier value to PropertyModified. Labels and tooltips ask user hooks first and fall
' back to language strings; the _IsChecked properties map a checkbox onto whether a nullable value
' is present.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "Overrides"


    Public Overrides Property DiscountDsc As String
        Get
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this setter can never clear the field, while an empty
            ' string is written like any other text. Without an ItemModel the whole set is skipped
            ' as well.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Read before ChangePropertyValue, which takes ItemModel.DiscountDsc as its
                ' target, so that PropertyModified below receives the text from before the change.
                Dim OldValue = ItemModel.DiscountDsc

                ' Only the notification depends on ChangePropertyValue returning True. The steps
                ' after this If run on every accepted set, so assigning the same text again still
                ' marks the item and its collection as modified.
                If ChangePropertyValue(Of String)(ItemModel.DiscountDsc, value, "DiscountDsc") Then
                    RaisePropertyChanged("DiscountDsc")
                End If

                ItemModel.MarkAsModified()
                ' The owning collection is flagged only while this item is attached; a detached
                ' item sets only its own flags and never reaches ParentCollection.
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Called last, after every modified flag is set, with the property name and the
                ' value captured before the write.
                PropertyModified(Of String)("DiscountDsc", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property DiscountDsc_Label As String
        Get
            Dim lbl As String = ""
            ' UserGetLabelDsc gets the first say. When it returns True, lbl is returned as that
            ' call left it; otherwise the language lookup keyed by the property name supplies the
            ' text, given the English phrase as its second argument.
            If Not UserGetLabelDsc("DiscountDsc", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("DiscountDsc")
            ' In Visual Basic, comparing a string with "" also counts Nothing as equal, so a hook
            ' that returns Nothing and one that returns empty text both lead to the language
            ' string keyed by the name plus _ToolTip.
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("DiscountDsc_ToolTip", "Enter Discount")
            End If
            Return UserDefined
        End Get
    End Property


    Public Overrides Property FinishDate As Date?
        Get
            ' Design mode returns a fixed date before anything else is touched, so the designer
            ' can render the field without an ItemModel.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' ItemModel wins over LKTuitionApplicantViewModel whenever both exist. The HasValue
            ' test yields the same nullable in either branch, so a missing date still comes back
            ' as Nothing.
            If ItemModel IsNot Nothing Then Return If(ItemModel.FinishDate.HasValue, ItemModel.FinishDate, Nothing)
            ' Only reached without an ItemModel. The lookup is by the literal name, so renaming
            ' the property without changing this string would break the read.
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Date?)("FinishDate")
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.FinishDate

                If ChangePropertyValue(Of Date?)(ItemModel.FinishDate, value, "FinishDate") Then
                    RaisePropertyChanged("FinishDate")
                    ' The formatted text and visibility companions are derived from this date, so
                    ' they are re-queried only when the stored value actually changes.
                    RaisePropertyChanged("FinishDate_Formatted")
                    RaisePropertyChanged("FinishDate_Visible")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(Of Date?)("FinishDate", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property FinishDate_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("FinishDate", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property FinishDate_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("FinishDate")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("FinishDate_ToolTip", "Enter Finish Date")
            End If
            Return UserDefined
        End Get
    End Property


#End Region
#Region " Properties 'Gender' "
    <VSEditor("tblTuitionApplicant", "Gender")>
    Public Property Gender As Guid?
        Get
            ' As with the dates, design mode answers with a constant before ItemModel is read.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return If(ItemModel.Gender.HasValue, ItemModel.Gender, Nothing)
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Gender")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.Gender

                If ChangePropertyValue(Of Guid?)(ItemModel.Gender, value, "Gender") Then
                    RaisePropertyChanged("Gender")
                    RaisePropertyChanged("Gender_Visible")
                    ' Gender_GenderLK is notified as well, so a lookup selection bound to it stays
                    ' in step with the raw identifier.
                    RaisePropertyChanged("Gender_GenderLK")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(Of Guid?)("Gender", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Gender_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("Gender", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("Gender", "Gender")
            End If
            Return lbl
        End Get
    End Property
    Public Property Gender_IsChecked As Boolean
        Get
            ' The checkbox state is derived from Gender alone; no separate flag is stored, so
            ' clearing Gender anywhere also unchecks the box.
            Return Gender.HasValue
        End Get
        Set(value As Boolean)
            ' Captured before any change so that PropertyModified can report the earlier checked
            ' state.
            Dim WasChecked As Boolean = Gender.HasValue
            If value = False Then
                ' Unchecking goes through the Gender setter, which raises the Gender notifications
                ' and marks the record modified on its own.
                Gender = Nothing
            Else
                ' With an empty AvailableGenderLK nothing is assigned and a message is shown
                ' instead, so Gender stays empty and the getter keeps reporting unchecked.
                If AvailableGenderLK.Count = 0 Then
                    DisplayMessage("Select " & Gender_Label, "No 'Genders' found. Please close this form and define at least one 'Gender' in order to select this option")
                Else
                    ' Otherwise the first available entry is selected through Gender_GenderLK.
                    ' This also runs when the box was already checked, so an existing choice is
                    ' replaced by the first entry.
                    Gender_GenderLK = AvailableGenderLK(0)
                    RaisePropertyChanged("Gender_GenderLK")
                End If
            End If

            ' These notifications fire in every branch, the message branch included, so a bound
            ' checkbox re-reads Gender_IsChecked and returns to False when nothing could be
            ' selected.
            RaisePropertyChanged("Gender_IsChecked")
            RaisePropertyChanged("Gender_Visible")
            PropertyModified(Of Boolean)("Gender_IsChecked", WasChecked, True)
        End Set
    End Property

    Public ReadOnly Property Gender_Visible As Boolean
        Get
            ' The user hook decides first, and Hide or Show are final. With Notspecified the field
            ' shows in every view mode except eDetails, where it appears only when Gender has a
            ' value. For example, a details view of an applicant without a gender hides the field,
            ' while a list view still shows it.
            Select Case UserCodeCheckVisibility("Gender")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = ListBaseViewModelViewModeEnum.eDetails Then
                        Return If(Not Gender.HasValue, False, True)
                    End If
                    Return True
            End Select

            ' Reached for any hook result other than the three handled cases, which hides the
            ' field.
            Return False
        End Get
    End Property


    Public ReadOnly Property Gender_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("Gender")
            If UserDefined = "" Then
                ' The English default differs from the label text, so the label and the tooltip
                ' need separate language keys.
                Return XperiosLanguage.GetLanguageString("Gender_ToolTip", "Enter Gender")
            End If
            Return UserDefined
        End Get
    End Property
#End Region

#Region " Properties 'HireID' "
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public Property HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return If(ItemModel.HireID.HasValue, ItemModel.HireID, Nothing)
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("HireID")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.HireID

                ' Besides the value itself, the visibility and HireID_HireIDLK companions are
                ' notified, mirroring Gender.
                If ChangePropertyValue(Of Guid?)(ItemModel.HireID, value, "HireID") Then
                    RaisePropertyChanged("HireID")
                    RaisePropertyChanged("HireID_Visible")
                    RaisePropertyChanged("HireID_HireIDLK")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(Of Guid?)("HireID", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property HireID_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("HireID", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return lbl
        End Get
    End Property
    Public Property HireID_IsChecked As Boolean
        Get
            ' As with Gender, the checked state is derived from whether HireID holds a value.
            Return HireID.HasValue
        End Get
        Set(value As Boolean)
            Dim WasChecked As Boolean = HireID.HasValue
            ' Only a False value changes data here, clearing HireID through its setter. A True
            ' value leaves HireID as it is, so the getter still reflects whether an identifier is
            ' set.
            If value = False Then
                HireID = Nothing
            End If

            ' The notifications and PropertyModified run for either value and report the state
            ' read before the change.
            RaisePropertyChanged("HireID_IsChecked")
            RaisePropertyChanged("HireID_Visible")
            PropertyModified(Of Boolean)("HireID_IsChecked", WasChecked, True)
        End Set
    End Property

    Public ReadOnly Property HireID_Visible As Boolean
        Get
            ' Uses the same decision as Gender_Visible; in eDetails the outcome depends on HireID
            ' holding a value.
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = ListBaseViewModelViewModeEnum.eDetails Then
                        Return If(Not HireID.HasValue, False, True)
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("HireID")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            End If
            Return UserDefined
        End Get
    End Property
#End Region

#Region " Properties 'HireRequired' "
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public Property HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' HireRequired is a plain Boolean, so the ItemModel value is returned directly without
            ' a HasValue test.
            If ItemModel IsNot Nothing Then Return ItemModel.HireRequired
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Boolean)("HireRequired")
            ' Nothing converts to False for a Boolean, so with neither source present the flag
            ' reads False.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Unlike the string setters there is no null guard, because a Boolean cannot be
            ' Nothing. Only a missing ItemModel stops the write.
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.HireRequired

                If ChangePropertyValue(Of Boolean)(ItemModel.HireRequired, value, "HireRequired") Then
                    ' Only the flag itself is notified; no formatted or visibility companion is
                    ' re-raised.
                    RaisePropertyChanged("HireRequired")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(Of Boolean)("HireRequired", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property HireRequired_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("HireRequired", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            ' With Notspecified the result is True in every view mode, eDetails included, because
            ' no value test is applied to this flag.
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = ListBaseViewModelViewModeEnum.eDetails Then
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property HireRequired_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("HireRequired")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("HireRequired_ToolTip", "Enter Hire Required")
            End If
            Return UserDefined
        End Get
    End Property
#End Region

#Region "Overrides"


    Public Overrides Property InterestSource As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Uses the same precedence as the other Guid fields: ItemModel first, then the
            ' name-based lookup, then Nothing.
            If ItemModel IsNot Nothing Then Return If(ItemModel.InterestSource.HasValue, ItemModel.InterestSource, Nothing)
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("InterestSource")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.InterestSource

                If ChangePropertyValue(Of Guid?)(ItemModel.InterestSource, value, "InterestSource") Then
                    RaisePropertyChanged("InterestSource")
                    RaisePropertyChanged("InterestSource_Visible")
                    ' The _InterestSourceLK companion is notified with the value so that a lookup
                    ' selection tracks the stored identifier.
                    RaisePropertyChanged("InterestSource_InterestSourceLK")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                PropertyModified(Of Guid?)("InterestSource", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property InterestSource_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("InterestSource", lbl) Then
                ' Because this override keeps the same hook-then-language order, a user-defined
                ' label also replaces the inherited text.
                lbl = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property InterestSource_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("InterestSource")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("InterestSource_ToolTip", "Enter Interest Source")
            End If
            Return UserDefined
        End Get
    End Property


#End Region
#Region " Properties 'LastConnectionRequest' "
    Public ReadOnly Property LastConnectionRequest_Formatted As String
        Get
            Dim FormatOut As String = ""
            ' UserGetFormattedValue may supply the display text. When it returns True, FormatOut
            ' is returned as that call left it, even if a date is present.
            If Not UserGetFormattedValue("LastConnectionRequest", FormatOut) Then
                ' Otherwise a present date is formatted with the current UI culture as a two-digit
                ' day, an abbreviated month name and a two-digit year, so day 7 of March shows as
                ' 07-Mar-yy under an English culture. A Nothing date falls through and returns the
                ' empty FormatOut.
                If Me.LastConnectionRequest.HasValue Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastConnectionRequest)
            End If
            Return FormatOut
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "LastConnectionRequest")>
    Public Property LastConnectionRequest As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return If(ItemModel.LastConnectionRequest.HasValue, ItemModel.LastConnectionRequest, Nothing)
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Date?)("LastConnectionRequest")
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.LastConnectionRequest

                If ChangePropertyValue(Of Date?)(ItemModel.LastConnectionRequest, value, "LastConnectionRequest") Then
                    RaisePropertyChanged("LastConnectionRequest")
                    ' LastConnectionRequest_Formatted is derived from this value, so bound display
                    ' text refreshes with it.
                    RaisePropertyChanged("LastConnectionRequest_Formatted")
                    RaisePropertyChanged("LastConnectionRequest_Visible")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(Of Date?)("LastConnectionRequest", OldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastConnectionRequest_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LastConnectionRequest", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("LastConnectionRequest", "Last Connection Request")
            End If
            Return lbl
        End Get
    End Property
    Public Property LastConnectionRequest_IsChecked As Boolean
        Get
            ' The checked state is derived solely from whether a date is present.
            Return LastConnectionRequest.HasValue
        End Get
        Set(value As Boolean)
            Dim WasChecked As Boolean = LastConnectionRequest.HasValue
            If value = False Then
                LastConnectionRequest = Nothing
            Else
                ' Checking stamps today's local date with the time part zeroed by .Date. Checking
                ' an already checked box overwrites any earlier date with today.
                LastConnectionRequest = Date.Now.Date
            End If

            RaisePropertyChanged("LastConnectionRequest_IsChecked")
            RaisePropertyChanged("LastConnectionRequest_Visible")
            ' Reports the checked state from before the change, read into WasChecked before either
            ' branch ran.
            PropertyModified(Of Boolean)("LastConnectionRequest_IsChecked", WasChecked, True)
        End Set
    End Property

    Public ReadOnly Property LastConnectionRequest_Visible As Boolean
        Get
            ' Same rule as Gender_Visible: in eDetails a missing date hides the field, while other
            ' view modes show it.
            Select Case UserCodeCheckVisibility("LastConnectionRequest")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = ListBaseViewModelViewModeEnum.eDetails Then
                        Return If(Not LastConnectionRequest.HasValue, False, True)
                    End If
                    Return True
            End Select

            Return False
        End Get
    End Property


    Public ReadOnly Property LastConnectionRequest_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("LastConnectionRequest")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("LastConnectionRequest_ToolTip", "Enter Last Connection Request")
            End If
            Return UserDefined
        End Get
    End Property
#End Region

#Region "Overrides"


    Public Overrides Property LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Unlike the base property it overrides, this reads the applicant's own ItemModel and
            ' the applicant lookup.
            If ItemModel IsNot Nothing Then Return If(ItemModel.LeaveReason.HasValue, ItemModel.LeaveReason, Nothing)
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("LeaveReason")
            Return Nothing
        End Get
        Set(value As Guid?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.LeaveReason

                If ChangePropertyValue(Of Guid?)(ItemModel.LeaveReason, value, "LeaveReason") Then
                    RaisePropertyChanged("LeaveReason")
                    RaisePropertyChanged("LeaveReason_Visible")
                    ' LeaveReason_LeaveReasonLK is notified so that a lookup bound to the reason
                    ' refreshes with the identifier.
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True
                ' PropertyModified comes directly after the three modified flags, in the same
                ' order used by every setter here.
                PropertyModified(Of Guid?)("LeaveReason", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LeaveReason", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("LeaveReason")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            End If
            Return UserDefined
        End Get
    End Property


    Public Overrides Property LeaveReasonInfo As String
        Get
            ' Design mode returns literal text containing the property name, so the designer has
            ' visible content.
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            ' No HasValue test is needed for a String; the ItemModel text, Nothing included, is
            ' returned as it is.
            If ItemModel IsNot Nothing Then Return ItemModel.LeaveReasonInfo
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of String)("LeaveReasonInfo")
            Return Nothing
        End Get
        Set(value As String)
            ' As in DiscountDsc, a Nothing value is dropped, so a binding that pushes Nothing
            ' leaves the stored text unchanged.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.LeaveReasonInfo

                If ChangePropertyValue(Of String)(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then
                    RaisePropertyChanged("LeaveReasonInfo")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                PropertyModified(Of String)("LeaveReasonInfo", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LeaveReasonInfo", lbl) Then
                ' The label key is the bare property name and the tooltip key adds _ToolTip,
                ' matching the pattern used by every field here.
                lbl = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("LeaveReasonInfo")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            End If
            Return UserDefined
        End Get
    End Property


    Public Overrides Property LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing request date comes back as Nothing whichever branch of the HasValue test
            ' runs.
            If ItemModel IsNot Nothing Then Return If(ItemModel.LeaveRequestDate.HasValue, ItemModel.LeaveRequestDate, Nothing)
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of Date?)("LeaveRequestDate")
            Return Nothing
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.LeaveRequestDate

                If ChangePropertyValue(Of Date?)(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
                    RaisePropertyChanged("LeaveRequestDate")
                    ' Notifies the formatted and visibility companions, which depend on whether
                    ' and what date is stored.
                    RaisePropertyChanged("LeaveRequestDate_Formatted")
                    RaisePropertyChanged("LeaveRequestDate_Visible")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' Receives the date captured before ChangePropertyValue, which may be Nothing when
                ' the date is first set.
                PropertyModified(Of Date?)("LeaveRequestDate", OldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc("LeaveRequestDate", lbl) Then
                lbl = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return lbl
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim UserDefined As String = UserDefinedToolTip("LeaveRequestDate")
            If UserDefined = "" Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            End If
            Return UserDefined
        End Get
    End Property


    Public Overrides Property LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            ' ItemModel is read directly, so text written by the setter below shows on the next
            ' read without passing through the lookup.
            If ItemModel IsNot Nothing Then Return ItemModel.LeaveRequestInfo
            If LKTuitionApplicantViewModel IsNot Nothing Then Return LKTuitionApplicantViewModel.GetValue(Of String)("LeaveRequestInfo")
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing value or a missing ItemModel skips the whole set, including the modified
            ' flags and PropertyModified.
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OldValue = ItemModel.LeaveRequestInfo

                If ChangePropertyValue(Of String)(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then
                    RaisePropertyChanged("LeaveRequestInfo")
                End If

                ItemModel.MarkAsModified()
                If Me.Attached Then ParentCollection.Modified = True
                Me.Modified = True

                ' The prior text, possibly Nothing, is passed along with the property name once
                ' all flags are set.
                PropertyModified(Of String)("LeaveRequestInfo", OldValue, True)
            End If
        End Set
    End Property


#End Region

End Class
