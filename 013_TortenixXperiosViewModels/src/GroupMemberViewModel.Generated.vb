' Exposes the fields of a group member record to data binding, pairing each field with a localized
' label and tooltip and, for some fields, a visibility flag, a checkbox or formatted text. Each
' field getter reads in a fixed order: a fixed design-mode value, then the bound ItemModel, then
' LKGroupMemberViewModel, and finally Nothing. Each field setter writes only to ItemModel and then
' flags the model, the parent collection when attached, and this view model as modified before
' reporting the old value through PropertyModified. Labels, tooltips, visibility and formatted
' text each ask a user hook first and fall back to XperiosLanguage defaults or built-in rules.
' Members marked Overrides replace PupilActivityViewModel members, so callers holding the base
' type reach the group member model through them.
#Region "Imports"

Imports Tortenix.Xperios.Models
Imports System.Threading
Imports Tortenix.Xperios.Core

#End Region

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "Properties"

    '----------------------------------------------------------------------------
    '   Property:     InviteAuditionApplicant
    '   Description:  Property Code for InviteAuditionApplicant
    '----------------------------------------------------------------------------

    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public Property InviteAuditionApplicant As System.Nullable(Of Guid)
        Get
            ' In design mode a fixed Guid is returned before ItemModel or the lookup view model is
            ' consulted, so design-time rendering never touches either source.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' ItemModel takes priority. LKGroupMemberViewModel is read only when no ItemModel is
            ' attached, so when both exist the lookup value is never used, even if the model's own
            ' value is empty.
            If ItemModel IsNot Nothing Then
                Return ItemModel.InviteAuditionApplicant
            End If

            ' The lookup view model is read by the field name as a string and typed as a nullable
            ' Guid. With neither source present, the getter yields a Guid? with no value.
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of Guid))("InviteAuditionApplicant")

            Return Nothing

        End Get
        Set(ByVal value As System.Nullable(Of Guid))

            ' With no ItemModel the assignment is dropped without notice: nothing is stored, no
            ' change is raised and no modified flag is set, because the lookup source is only ever
            ' read here.
            If ItemModel IsNot Nothing Then

                Dim oldValue As System.Nullable(Of Guid) = ItemModel.InviteAuditionApplicant
                ' Change notifications for the value, its visibility and its lookup-dependent
                ' display are raised only when ChangePropertyValue reports that the value changed.
                If ChangePropertyValue(ItemModel.InviteAuditionApplicant, value, "InviteAuditionApplicant") = True Then
                    RaisePropertyChanged("InviteAuditionApplicant")
                    RaisePropertyChanged("InviteAuditionApplicant_Visible")
                    RaisePropertyChanged("InviteAuditionApplicant_InviteAuditionApplicantLK")
                End If
                ' The bookkeeping from here down runs even when ChangePropertyValue returned
                ' False, so assigning the current value again still flags the model, the parent
                ' collection and this view model as modified and still calls PropertyModified.
                ItemModel.MarkAsModified()
                ' ParentCollection is touched only when Attached is True; a detached view model
                ' updates only its own flags.
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' oldValue was read before ChangePropertyValue ran, so PropertyModified receives
                ' the value from before this assignment.
                PropertyModified(Of System.Nullable(Of Guid))("InviteAuditionApplicant", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Label As String
        Get
            ' strValue starts empty. When UserGetLabelDsc reports True, whatever strValue holds is
            ' returned, so a hook that reports True without filling it produces an empty label
            ' rather than the default.
            Dim strValue As String = ""
            If UserGetLabelDsc("InviteAuditionApplicant", strValue) = False Then
                ' The localized text is looked up by the field name, and the readable English text
                ' is passed with it as the default.
                Return XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If
            Return strValue
        End Get
    End Property


    '   ------------------------------------------------------------------------
    '   Property:   InviteAuditionApplicant_IsChecked
    '   Purpose:    Checkbox for InviteAuditionApplicant
    '   ------------------------------------------------------------------------

    Public Property InviteAuditionApplicant_IsChecked As Boolean
        Get
            ' The checkbox state is not stored. It is derived, and it is ticked exactly when
            ' InviteAuditionApplicant holds a Guid.
            Return InviteAuditionApplicant.HasValue
        End Get
        Set(value As Boolean)
            ' #PVCS: v3.98.2696 specify exact type to avoid CType(Of BooleanGuid?) when If outputs Guid? but value assignment infers Boolean
            Dim oldValue As Boolean = InviteAuditionApplicant.HasValue
            ' Only unticking changes data, by clearing the Guid. Ticking has no Guid to supply, so
            ' the stored value and therefore this getter stay unticked until a Guid is assigned
            ' through InviteAuditionApplicant itself.
            If value = False Then
                Dim selectedValue As System.Nullable(Of Guid) = Nothing
                InviteAuditionApplicant = selectedValue
            End If
            ' These notifications and the PropertyModified call run on every assignment, including
            ' a tick that changed nothing.
            RaisePropertyChanged("InviteAuditionApplicant_IsChecked")
            RaisePropertyChanged("InviteAuditionApplicant_Visible")
            ' oldValue is the HasValue state captured before the clear, so unticking a filled
            ' field reports True as the previous checkbox state.
            PropertyModified(Of Boolean)("InviteAuditionApplicant_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility can force the field hidden or shown. The built-in rule
            ' applies only when it reports Notspecified.
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden. In any other mode, or when a Guid is
                    ' present, the field stays visible.
                    If ViewMode = VMMode.View Then
                        If Not InviteAuditionApplicant.HasValue Then
                            Return False
                        End If
                    End If
            End Select
            ' This is reached for Notspecified outside View mode, for a filled field in View mode,
            ' and for any enum value not matched above, so unknown results default to visible.
            Return True
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_ToolTip() As String
        Get
            ' A non-empty result from UserDefinedToolTip wins. In Visual Basic a Nothing string
            ' compares equal to "", so a Nothing result also falls back to the localized default
            ' tooltip.
            Dim resString As String = UserDefinedToolTip("InviteAuditionApplicant")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("InviteAuditionApplicant_ToolTip", "Enter Invite Audition Applicant")
            Return resString
        End Get
    End Property

    '----------------------------------------------------------------------------
    '   Property:     InviteAuditionSent_Formatted
    '   Description:  Property Code for InviteAuditionSent
    '----------------------------------------------------------------------------

    Public ReadOnly Property InviteAuditionSent_Formatted As String
        Get
            ' When UserGetFormattedValue reports True, its text is returned as given, whether or
            ' not a date is stored.
            Dim strValue As String = ""
            If UserGetFormattedValue("InviteAuditionSent", strValue) = False Then
                ' If the hook gives no result and no date is stored, strValue is still empty, so
                ' an unset date displays as an empty string.
                If InviteAuditionSent.HasValue = True Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year joined by hyphens. The month name comes from the calling
                    ' thread's UI culture, so the same stored date reads differently for users
                    ' with different UI languages.
                    Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionSent)
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the InviteAuditionSent column of
    ''' tblGroupMember.
    ''' </summary>
    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public Property InviteAuditionSent As System.Nullable(Of DateTime)
        Get
            ' CDate parses this literal under the current culture's rules. The result is returned
            ' only in design mode, before ItemModel is consulted.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.InviteAuditionSent
            End If

            ' The lookup view model is read as a nullable DateTime keyed by the field name.
            ' Nothing is returned when neither source is present.
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("InviteAuditionSent")

            Return Nothing

        End Get
        Set(ByVal value As System.Nullable(Of DateTime))

            If ItemModel IsNot Nothing Then

                Dim oldValue As System.Nullable(Of DateTime) = ItemModel.InviteAuditionSent
                ' On a real change, the formatted text and the visibility flag are refreshed as
                ' well, since both are derived from this date.
                If ChangePropertyValue(ItemModel.InviteAuditionSent, value, "InviteAuditionSent") = True Then
                    RaisePropertyChanged("InviteAuditionSent")
                    RaisePropertyChanged("InviteAuditionSent_Formatted")
                    RaisePropertyChanged("InviteAuditionSent_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Nullable(Of DateTime))("InviteAuditionSent", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property InviteAuditionSent_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("InviteAuditionSent", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If
            Return strValue
        End Get
    End Property


    '   ------------------------------------------------------------------------
    '   Property:   InviteAuditionSent_IsChecked
    '   Purpose:    Checkbox for InviteAuditionSent
    '   ------------------------------------------------------------------------

    Public Property InviteAuditionSent_IsChecked As Boolean
        Get
            ' Ticked exactly when a date is stored.
            Return InviteAuditionSent.HasValue
        End Get
        Set(value As Boolean)
            ' #PVCS: v3.98.2696 specify exact type to avoid CType(Of BooleanDateTime?) when If outputs DateTime? but value assignment infers Boolean
            Dim oldValue As Boolean = InviteAuditionSent.HasValue
            ' Ticking stamps today's date. DateTime.Now.Date is local midnight of the current day,
            ' and it replaces any date already stored, so a tick that arrives while a date is
            ' present overwrites that date with today.
            If value = True Then
                Dim selectedValue As System.Nullable(Of DateTime) = System.DateTime.Now.Date
                InviteAuditionSent = selectedValue
            Else
                ' Unticking clears the date. When a date was present, the setter also raises the
                ' formatted and visibility notifications.
                Dim selectedValue As System.Nullable(Of DateTime) = Nothing
                InviteAuditionSent = selectedValue
            End If
            RaisePropertyChanged("InviteAuditionSent_IsChecked")
            RaisePropertyChanged("InviteAuditionSent_Visible")
            ' PropertyModified receives the checkbox state from before the assignment, for example
            ' False when an empty field is ticked.
            PropertyModified(Of Boolean)("InviteAuditionSent_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property InviteAuditionSent_Visible() As Boolean
        Get
            ' The rule set matches the applicant field: Hide and Show override everything, and
            ' Notspecified hides an unset date only in View mode.
            Select Case UserCodeCheckVisibility("InviteAuditionSent")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VMMode.View Then
                        If Not InviteAuditionSent.HasValue Then
                            Return False
                        End If
                    End If
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property InviteAuditionSent_ToolTip() As String
        Get
            Dim resString As String = UserDefinedToolTip("InviteAuditionSent")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("InviteAuditionSent_ToolTip", "Enter Invite Audition Sent")
            Return resString
        End Get
    End Property

    ''' <summary>
    ''' Overrides the PupilActivityViewModel member, so code that holds the base type reads and
    ''' writes the group member model's LeaveReason here.
    ''' </summary>
    Public Overrides Property LeaveReason() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A single-line form of the same source order. An attached ItemModel with no
            ' LeaveReason returns no value without consulting the lookup view model.
            If ItemModel IsNot Nothing Then Return ItemModel.LeaveReason

            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of Guid))("LeaveReason")

            Return Nothing

        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            ' Writes are ignored without an ItemModel, even though reads can still come from
            ' LKGroupMemberViewModel.
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of Guid) = ItemModel.LeaveReason
                If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") = True Then
                    RaisePropertyChanged("LeaveReason")
                    RaisePropertyChanged("LeaveReason_Visible")
                    ' The lookup-dependent LeaveReason_LeaveReasonLK is refreshed only on a real
                    ' change, so assigning the same Guid again raises nothing for it.
                    RaisePropertyChanged("LeaveReason_LeaveReasonLK")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Nullable(Of Guid))("LeaveReason", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label and tooltip are overridden together with the value, so base-class bindings get this
    ''' class's hook-first lookup.
    ''' </summary>
    Public Overrides ReadOnly Property LeaveReason_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("LeaveReason", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReason_ToolTip As String
        Get
            Dim resString As String = UserDefinedToolTip("LeaveReason")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("LeaveReason_ToolTip", "Enter Leave Reason")
            Return resString
        End Get
    End Property

    Public Overrides Property LeaveReasonInfo() As String
        Get
            ' In design mode the getter returns a literal containing the property name, before any
            ' data source is read.
            If Bootstrapper.IsDesignMode = True Then Return "(LeaveReasonInfo Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.LeaveReasonInfo

            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("LeaveReasonInfo")

            Return Nothing

        End Get
        Set(ByVal value As String)
            ' Nothing is rejected before any work, so this text can be emptied only by assigning
            ' an empty string. Assigning Nothing leaves the stored text and every modified flag
            ' untouched.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LeaveReasonInfo
                ' Only LeaveReasonInfo itself is notified, because no formatted or visibility
                ' companion is raised for this text field.
                If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") = True Then
                    RaisePropertyChanged("LeaveReasonInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified is typed on String here and carries the previous text, which
                ' may be Nothing if the model never held a value.
                PropertyModified(Of String)("LeaveReasonInfo", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("LeaveReasonInfo", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Dim resString As String = UserDefinedToolTip("LeaveReasonInfo")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("LeaveReasonInfo_ToolTip", "Enter Leave Reason Info")
            Return resString
        End Get
    End Property

    '----------------------------------------------------------------------------
    '   Property:     LeaveRequestDate
    '   Description:  Date the leave request was made
    '----------------------------------------------------------------------------

    Public Overrides Property LeaveRequestDate() As System.Nullable(Of DateTime)
        Get
            ' Design mode returns a CDate-parsed literal before ItemModel is consulted, the same
            ' way as the other date fields.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then Return ItemModel.LeaveRequestDate

            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("LeaveRequestDate")

            Return Nothing

        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of DateTime) = ItemModel.LeaveRequestDate
                ' On a real change, the formatted and visibility companions of this date are
                ' refreshed together with the value.
                If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") = True Then
                    RaisePropertyChanged("LeaveRequestDate")
                    RaisePropertyChanged("LeaveRequestDate_Formatted")
                    RaisePropertyChanged("LeaveRequestDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' As in the other setters, the modified flags and PropertyModified are applied
                ' whether or not the date changed.
                PropertyModified(Of System.Nullable(Of DateTime))("LeaveRequestDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("LeaveRequestDate", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim resString As String = UserDefinedToolTip("LeaveRequestDate")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("LeaveRequestDate_ToolTip", "Enter Leave Request Date")
            Return resString
        End Get
    End Property

    Public Overrides Property LeaveRequestInfo() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LeaveRequestInfo Value)"

            If ItemModel IsNot Nothing Then Return ItemModel.LeaveRequestInfo

            ' String fallback from the lookup view model, used only when no ItemModel is attached.
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("LeaveRequestInfo")

            Return Nothing

        End Get
        Set(ByVal value As String)
            ' The same Nothing guard as the other text fields applies, so clear this field with ""
            ' rather than Nothing.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.LeaveRequestInfo
                If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") = True Then
                    RaisePropertyChanged("LeaveRequestInfo")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' The previous text goes to PropertyModified even when it equals the new text.
                PropertyModified(Of String)("LeaveRequestInfo", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim resString As String = UserDefinedToolTip("LeaveRequestInfo")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("LeaveRequestInfo_ToolTip", "Enter Leave Request Info")
            Return resString
        End Get
    End Property

    '----------------------------------------------------------------------------
    '   Property:     LeaveRequestNotificationDate
    '   Description:  Date the leave request was made
    '----------------------------------------------------------------------------

    Public Overrides Property LeaveRequestNotificationDate() As System.Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

            ' ItemModel is read first. The lookup fallback below applies only to view models
            ' without a bound model.
            If ItemModel IsNot Nothing Then Return ItemModel.LeaveRequestNotificationDate

            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("LeaveRequestNotificationDate")

            Return Nothing

        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of DateTime) = ItemModel.LeaveRequestNotificationDate
                ' Three notifications follow a real change: the value, its formatted text and its
                ' visibility.
                If ChangePropertyValue(ItemModel.LeaveRequestNotificationDate, value, "LeaveRequestNotificationDate") = True Then
                    RaisePropertyChanged("LeaveRequestNotificationDate")
                    RaisePropertyChanged("LeaveRequestNotificationDate_Formatted")
                    RaisePropertyChanged("LeaveRequestNotificationDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of System.Nullable(Of DateTime))("LeaveRequestNotificationDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("LeaveRequestNotificationDate", strValue) = False Then
                ' The default label is the single word "Notification", not the spelled-out field
                ' name that the other labels use.
                Return XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property LeaveRequestNotificationDate_ToolTip As String
        Get
            Dim resString As String = UserDefinedToolTip("LeaveRequestNotificationDate")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate_ToolTip", "Date the leave request was made")
            Return resString
        End Get
    End Property

    '----------------------------------------------------------------------------
    '   Property:     MemberNo
    '   Description:  MemberNo
    '----------------------------------------------------------------------------


    <Tortenix.Xperios.Core.VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public Property MemberNo() As String
        Get
            ' Same source order as the other fields, written as single-line Ifs: design-mode text,
            ' ItemModel, the lookup view model, then Nothing.
            If Bootstrapper.IsDesignMode = True Then Return "(MemberNo Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.MemberNo
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("MemberNo")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' The only input check here is the Nothing guard. The MaxLength of 20 is carried by
            ' the VSEditor attribute above.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.MemberNo
                ' Only MemberNo is notified, and only on a real change. The bookkeeping after it
                ' still runs unconditionally.
                If ChangePropertyValue(ItemModel.MemberNo, value, "MemberNo") = True Then RaisePropertyChanged("MemberNo")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("MemberNo", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared without Overrides, like the other MemberNo and InviteAudition members, so it is
    ''' introduced by this class rather than replacing a PupilActivityViewModel member.
    ''' </summary>
    Public ReadOnly Property MemberNo_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("MemberNo", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property MemberNo_Visible As Boolean
        Get
            ' Hook-first visibility: Hide and Show are final, and Notspecified falls through to
            ' the emptiness rule below.
            Select Case UserCodeCheckVisibility("MemberNo")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = VMMode.View Then
                        ' In Visual Basic a Nothing string also equals "", so in View mode the
                        ' field hides both when it was never set and when it holds empty text.
                        If MemberNo = "" Then Return False
                    End If
            End Select
            Return True
        End Get
    End Property

    Public ReadOnly Property MemberNo_ToolTip() As String
        Get
            Dim resString As String = UserDefinedToolTip("MemberNo")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("MemberNo_ToolTip", "Enter Member No")
            Return resString
        End Get
    End Property

    '----------------------------------------------------------------------------
    '   Property:     Narrative
    '   Description:  Narrative
    '----------------------------------------------------------------------------

    Public Overrides Property Narrative() As String
        Get
            ' Narrative follows the same order. An attached ItemModel whose Narrative is Nothing
            ' returns Nothing rather than the lookup view model's value.
            If Bootstrapper.IsDesignMode = True Then Return "(Narrative Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Narrative
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("Narrative")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so this field can be blanked only by assigning "".
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Narrative
                ' The change notification is limited to Narrative, since no companion properties
                ' are raised for it.
                If ChangePropertyValue(ItemModel.Narrative, value, "Narrative") = True Then RaisePropertyChanged("Narrative")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified(Of String)("Narrative", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Narrative_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Narrative", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Hook text wins when non-empty. Otherwise the localized default is looked up under the
    ''' Narrative_ToolTip key.
    ''' </summary>
    Public Overrides ReadOnly Property Narrative_ToolTip() As String
        Get
            Dim resString As String = UserDefinedToolTip("Narrative")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("Narrative_ToolTip", "Enter Narrative")
            Return resString
        End Get
    End Property

    Public Overrides Property Notes() As String
        Get
            ' Design mode returns a literal containing the property name, so no model access
            ' happens in the designer.
            If Bootstrapper.IsDesignMode = True Then Return "(Notes Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Notes
            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of String)("Notes")
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' The Nothing guard means a binding that pushes Nothing leaves Notes and every
            ' modified flag unchanged.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.Notes
                If ChangePropertyValue(ItemModel.Notes, value, "Notes") = True Then RaisePropertyChanged("Notes")
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' The previous note text is reported after the model, parent collection and view
                ' model have been flagged.
                PropertyModified(Of String)("Notes", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Notes_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Notes", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property Notes_ToolTip() As String
        Get
            Dim resString As String = UserDefinedToolTip("Notes")
            If resString = "" Then Return XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            Return resString
        End Get
    End Property

    '----------------------------------------------------------------------------
    '   Property:     OfferDate
    '   Description:  Date offer was made
    '----------------------------------------------------------------------------

    Public Overrides Property OfferDate() As System.Nullable(Of DateTime)
        Get
            ' The design-mode date is parsed by CDate under the current culture and returned
            ' before ItemModel is read.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

            If ItemModel IsNot Nothing Then Return ItemModel.OfferDate

            If LKGroupMemberViewModel IsNot Nothing Then Return LKGroupMemberViewModel.GetValue(Of System.Nullable(Of DateTime))("OfferDate")

            Return Nothing

        End Get
        Set(ByVal value As System.Nullable(Of DateTime))
            If ItemModel IsNot Nothing Then
                Dim oldValue As System.Nullable(Of DateTime) = ItemModel.OfferDate
                ' The formatted and visibility companions of OfferDate are refreshed only when the
                ' stored date actually changed.
                If ChangePropertyValue(ItemModel.OfferDate, value, "OfferDate") = True Then
                    RaisePropertyChanged("OfferDate")
                    RaisePropertyChanged("OfferDate_Formatted")
                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                ' PropertyModified is called with the date from before the assignment, and is
                ' called even when the new date equals it.
                PropertyModified(Of System.Nullable(Of DateTime))("OfferDate", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("OfferDate", strValue) = False Then
                Return XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get
            Dim resString As String = UserDefinedToolTip("OfferDate")
            ' An empty or Nothing result from UserDefinedToolTip falls back to the localized
            ' OfferDate_ToolTip text.
            If resString = "" Then Return XperiosLanguage.GetLanguageString("OfferDate_ToolTip", "Enter Offer Date")
            Return resString
        End Get
    End Property

#End Region ' Properties

End Class
