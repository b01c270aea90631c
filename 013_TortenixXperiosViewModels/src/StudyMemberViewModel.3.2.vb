' Exposes the offer date, offer text, previous-record link, pupil, status and study of a
' study-member record as bindable properties. Each value is read from the record's ItemModel when
' one is present, otherwise by name from LKStudyMemberViewModel, and a design-mode sample
' otherwise. Setters only write when an ItemModel exists. After writing, they raise change
' notifications for the value and its dependent _Formatted, _Visible, _IsChecked or LK properties,
' mark the model, the parent collection and this object as modified, and log the old value through
' PropertyModified. Label, tooltip and formatted-text properties first ask the user-code hooks and
' fall back to built-in text. Visibility properties combine UserCodeCheckVisibility with the
' current ViewMode.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel

    Implements ITaskPanelViewModel


    ''' <summary>
    ''' Date the offer was made
    ''' </summary>
    Public Shadows ReadOnly Property OfferDate_Formatted As String
        Get
            Dim s As String = ""
            ' A user-supplied format for OfferDate takes priority. Only when UserGetFormattedValue
            ' reports False is the date formatted here, and an empty OfferDate then gives an empty
            ' string.
            If UserGetFormattedValue(NameOf(OfferDate), s) = False Then
                If OfferDate.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year. The month name comes from the current UI culture rather than
                    ' the current culture, so it follows the display language.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
                End If
            End If

            Return s
        End Get
    End Property

#Region "OfferDate"

    ''' <summary>
    ''' Date the offer was made
    ''' </summary>
    Public Overrides Property OfferDate As DateTime?
        Get
            ' In the designer, a fixed sample date is returned so bound controls show something
            ' without a loaded record.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The ItemModel is preferred over the lookup view model. Its empty value is
                ' returned as Nothing even when a lookup view model is also present.
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.OfferDate.HasValue Then
                        Return Me.ItemModel.OfferDate
                    Else
                        Return Nothing
                    End If
                ElseIf LKStudyMemberViewModel IsNot Nothing Then
                    ' With no ItemModel, the value is fetched by the field name "OfferDate" from
                    ' the lookup view model, so that name must match the field it exposes.
                    Return LKStudyMemberViewModel.GetValue(Of DateTime?)("OfferDate")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As DateTime?)
            ' Without an ItemModel, the assignment is dropped with no notification and no modified
            ' flag. The lookup view model is read-only from here.
            If Me.ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue is called, so
                ' PropertyModified receives the value as it stood before the assignment.
                Dim oldValue As DateTime? = Me.ItemModel.OfferDate
                ' Notifications for the formatted text, the check flag and the visibility are
                ' raised only when ChangePropertyValue reports a change, because all three are
                ' derived from OfferDate.
                If ChangePropertyValue(Me.ItemModel.OfferDate, value, "OfferDate") Then
                    RaisePropertyChanged("OfferDate")
                    RaisePropertyChanged("OfferDate_Formatted")
                    RaisePropertyChanged("OfferDate_IsChecked")
                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ' These flags are set on every assignment, including one that ChangePropertyValue
                ' reports as no change.
                ItemModel.MarkAsModified()
                ' The parent collection is only flagged while this item is attached to it.
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("OfferDate", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The label comes from UserGetLabelDsc when it supplies one. Otherwise it is the language
    ''' string for the key "OfferDate", with "Offer Date" as the built-in default.
    ''' </summary>
    Public Overrides ReadOnly Property OfferDate_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("OfferDate", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides Property OfferDate_IsChecked As Boolean
        Get
            ' Checked simply means OfferDate holds a value. There is no separate stored flag.
            Return OfferDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = OfferDate.HasValue
            ' Checking assigns today's date with no time part, replacing any date already present.
            ' Unchecking clears the date. Both go through the OfferDate setter, so its
            ' notifications and modified flags apply.
            OfferDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
            ' The OfferDate setter raises OfferDate_IsChecked only on a real change, so it is
            ' raised here as well to keep any binding to this flag current.
            RaisePropertyChanged("OfferDate_IsChecked")
            RaisePropertyChanged("OfferDate_Visible")
            ' The logged old value is the check state before the assignment, not the date.
            PropertyModified("OfferDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property OfferDate_Visible As Boolean
        Get
            ' UserCodeCheckVisibility decides the rule. Never hides the field and Always shows it.
            ' NotNull hides an empty OfferDate only in Normal view mode and shows the field in
            ' every other view mode. Any other result hides it.
            Select Case MyBase.UserCodeCheckVisibility("OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Not OfferDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If

                Case Else
                    ' Any visibility result not handled above hides the field.
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property OfferDate_ToolTip As String
        Get
            ' Only a user-defined tooltip is shown. This field has no built-in fallback text, so
            ' the result may be empty.
            Dim strToolTip As String = UserDefinedToolTip("OfferDate")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region "OfferInfo"

    ''' <summary>
    ''' Binds the property to column OfferInfo of tblStudyMember and declares a maximum length of
    ''' 10000.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferInfo", MaxLength:=10000)>
    Public Shadows Property OfferInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferInfo Value)"
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' Unlike the nullable fields, the model string is passed through as-is, so it
                    ' may be Nothing or empty.
                    Return Me.ItemModel.OfferInfo
                ElseIf LKStudyMemberViewModel IsNot Nothing Then
                    Return LKStudyMemberViewModel.GetValue(Of String)("OfferInfo")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' An assignment of Nothing is ignored entirely. The text can be emptied by assigning
            ' an empty string, but it cannot be set back to Nothing through this setter.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldValue As String = Me.ItemModel.OfferInfo
                    If ChangePropertyValue(Me.ItemModel.OfferInfo, value, "OfferInfo") Then
                        RaisePropertyChanged("OfferInfo")
                        ' No _Formatted or _IsChecked companion exists for OfferInfo, so only the
                        ' value and its visibility are re-raised.
                        RaisePropertyChanged("OfferInfo_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("OfferInfo", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property OfferInfo_Label As String
        Get
            Dim strValue As String = ""
            ' Falls back to the language string for "OfferInfo", defaulting to "Offer Info".
            If UserGetLabelDsc("OfferInfo", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("OfferInfo", "Offer Info")
            End If
            Return strValue
        End Get
    End Property

    Public ReadOnly Property OfferInfo_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("OfferInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The Visual Basic string = operator treats Nothing as equal to "", so
                        ' both a missing and an empty OfferInfo hide the field under NotNull in
                        ' Normal view mode.
                        If OfferInfo = "" Then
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

    Public ReadOnly Property OfferInfo_ToolTip As String
        Get
            ' As with OfferDate, there is no built-in tooltip text, so the result is whatever the
            ' user hook returns, possibly empty.
            Dim strToolTip As String = UserDefinedToolTip("OfferInfo")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region "PreviousStudyMember"

    ''' <summary>
    ''' Record being edited from
    ''' </summary>
    <VSEditor("tblStudyMember", "PreviousStudyMember")>
    Public Property PreviousStudyMember As Guid?
        Get
            ' The designer gets a parsed constant Guid so lookups bound to this field have a value
            ' to display.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.PreviousStudyMember.HasValue Then
                        Return Me.ItemModel.PreviousStudyMember
                    Else
                        Return Nothing
                    End If
                ElseIf LKStudyMemberViewModel IsNot Nothing Then
                    ' Used only when no ItemModel is present; the value is read by the field name
                    ' from the lookup view model.
                    Return LKStudyMemberViewModel.GetValue(Of Guid?)("PreviousStudyMember")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = Me.ItemModel.PreviousStudyMember
                If ChangePropertyValue(Me.ItemModel.PreviousStudyMember, value, "PreviousStudyMember") Then
                    RaisePropertyChanged("PreviousStudyMember")
                    RaisePropertyChanged("PreviousStudyMember_Visible")
                    ' The lookup-display property tied to this id is refreshed together with the
                    ' id, so a displayed description follows the stored key.
                    RaisePropertyChanged("PreviousStudyMember_PreviousStudyMemberLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' Logged on every assignment with an ItemModel, even when the value did not
                ' change.
                PropertyModified("PreviousStudyMember", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property PreviousStudyMember_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PreviousStudyMember", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("PreviousStudyMember", "Previous Study Member")
            End If
            Return strValue
        End Get
    End Property

    Public Property PreviousStudyMember_IsChecked As Boolean
        Get
            ' Checked reflects only whether a previous record is linked.
            Return PreviousStudyMember.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = PreviousStudyMember.HasValue
            ' Only unchecking has an effect on the value: it clears the link. Checking an unlinked
            ' field stores nothing, so the getter still returns False afterwards, although both
            ' notifications and the log entry are still raised.
            If Not value Then
                PreviousStudyMember = Nothing
            End If
            RaisePropertyChanged("PreviousStudyMember_IsChecked")
            RaisePropertyChanged("PreviousStudyMember_Visible")
            PropertyModified("PreviousStudyMember_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property PreviousStudyMember_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PreviousStudyMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Under NotNull in Normal view mode, an unlinked record hides this field.
                        ' Other view modes show it even when empty.
                        If Not PreviousStudyMember.HasValue Then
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

    Public ReadOnly Property PreviousStudyMember_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("PreviousStudyMember")
            If strToolTip = "" Then
                ' When no user tooltip exists, the language string "PreviousStudyMember_ToolTip"
                ' is used, with an English explanation of the back-link as its default.
                strToolTip = XperiosLanguage.GetLanguageString("PreviousStudyMember_ToolTip", "Where a person changes a Study mix the original StudyMember record is finished and a new modified one created.  This field points back to the original record")
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region "PupilID"

    ''' <summary>
    ''' PupilID follows the same read order as the other nullable ids: designer sample, then
    ''' ItemModel, then the lookup view model by name, and finally Nothing.
    ''' </summary>
    Public Overrides Property PupilID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.PupilID.HasValue Then
                        Return Me.ItemModel.PupilID
                    Else
                        Return Nothing
                    End If
                ElseIf LKStudyMemberViewModel IsNot Nothing Then
                    Return LKStudyMemberViewModel.GetValue(Of Guid?)("PupilID")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = Me.ItemModel.PupilID
                ' The pupil lookup property is refreshed with the id so a bound pupil description
                ' follows the new key.
                If ChangePropertyValue(Me.ItemModel.PupilID, value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    RaisePropertyChanged("PupilID_Visible")
                    RaisePropertyChanged("PupilID_PupilIDLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                ' The pupil change is recorded under the key "PupilID" with the prior model value.
                PropertyModified("PupilID", oldValue, True)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("PupilID", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides Property PupilID_IsChecked As Boolean
        Get
            Return PupilID.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = PupilID.HasValue
            ' As with PreviousStudyMember, checking does not create an id. Only unchecking changes
            ' the value, by clearing PupilID.
            If Not value Then
                PupilID = Nothing
            End If
            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified("PupilID_IsChecked", oldValue, True)
        End Set
    End Property

    Public Overrides ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Under NotNull in Normal view mode, a missing pupil hides the field.
                        If Not PupilID.HasValue Then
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

    Public Overrides ReadOnly Property PupilID_ToolTip As String
        Get
            ' PupilID has no built-in tooltip, so an empty user tooltip stays empty.
            Dim strToolTip As String = UserDefinedToolTip("PupilID")
            If strToolTip = "" Then
                strToolTip = ""
            End If
            Return strToolTip
        End Get
    End Property

#End Region

#Region "Status"

    Public ReadOnly Property Status_Formatted As String
        Get
            Dim s As String = ""
            ' A user-supplied format wins. Otherwise a Nothing status gives "". Each known
            ' one-letter code returns its English description straight from the Select. For
            ' example, "O" yields "Offer Placed" and "P" yields "Progressed".
            If UserGetFormattedValue(NameOf(Status), s) = False Then
                If Status Is Nothing Then
                    s = ""
                Else
                    Select Case Status
                        Case "A"
                            Return "Active"
                        Case "C"
                            Return "Cancelled"
                        Case "D"
                            Return "Offer Declined"
                        Case "E"
                            Return "Evaluating"
                        Case "M"
                            Return "Modification Requested"
                        Case "O"
                            Return "Offer Placed"
                        Case "P"
                            Return "Progressed"
                        Case "R"
                            Return "Requested Cancellation"
                        ' An unrecognised code, including an empty string, formats as an empty
                        ' string rather than echoing the raw code.
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return s
        End Get
    End Property

    Public Overrides Property Status As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' In the designer, the status shows the code "A", which formats as "Active".
                Return "A"
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Status
                ElseIf LKStudyMemberViewModel IsNot Nothing Then
                    Return LKStudyMemberViewModel.GetValue(Of String)("Status")
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' A Nothing status is ignored. Any other string, including one outside the codes known
            ' to Status_Formatted, is stored as given.
            If value IsNot Nothing Then
                If Me.ItemModel IsNot Nothing Then
                    Dim oldValue As String = Me.ItemModel.Status
                    If ChangePropertyValue(Me.ItemModel.Status, value, "Status") Then
                        RaisePropertyChanged("Status")
                        ' Status_Visible is re-raised here, so a binding to it refreshes when
                        ' the status changes from empty to set.
                        RaisePropertyChanged("Status_Visible")
                        ' Status_Formatted depends only on Status, so it is re-raised only when
                        ' ChangePropertyValue reports a change.
                        RaisePropertyChanged("Status_Formatted")
                    End If
                    ItemModel.MarkAsModified()
                    If Attached Then ParentCollection.Modified = True
                    Modified = True
                    ' The status change is logged under the key "Status" with the model's prior
                    ' code.
                    PropertyModified("Status", oldValue, True)
                End If
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Status_Label As String
        Get
            Dim strValue As String = ""
            If UserGetLabelDsc("Status", strValue) = False Then
                ' The language key and the default text are both "Status".
                strValue = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return strValue
        End Get
    End Property

    Public Overrides ReadOnly Property Status_Visible As Boolean
        Get
            Select Case MyBase.UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Because Nothing compares equal to "" here, an unset status also hides
                        ' the field under NotNull in Normal view mode.
                        If Status = "" Then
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

    Public ReadOnly Property Status_Active_Visible As Boolean
        Get
            ' Each per-status option asks UserCodeCheckVisibility with its own key. NotNull is
            ' treated like Always because an option has no value of its own to test. Only Never
            ' and unhandled results hide the option.
            Select Case MyBase.UserCodeCheckVisibility("Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Cancelled_Visible As Boolean
        Get
            ' This option uses the key "Status_Cancelled" and is independent of the current Status
            ' value.
            Select Case MyBase.UserCodeCheckVisibility("Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_OfferDeclined_Visible As Boolean
        Get
            ' This option uses the key "Status_OfferDeclined" and follows the same rule: NotNull
            ' and Always show it.
            Select Case MyBase.UserCodeCheckVisibility("Status_OfferDeclined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_Evaluating_Visible As Boolean
        Get
            ' This option uses the key "Status_Evaluating"; only Never or an unhandled result
            ' hides it.
            Select Case MyBase.UserCodeCheckVisibility("Status_Evaluating")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ModificationRequested_Visible As Boolean
        Get
            ' This option uses the key "Status_ModificationRequested"; only Never or an unhandled
            ' result hides it.
            Select Case MyBase.UserCodeCheckVisibility("Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_OfferPlaced_Visible As Boolean
        Get
            ' This option uses the key "Status_OfferPlaced"; NotNull is treated the same as
            ' Always.
            Select Case MyBase.UserCodeCheckVisibility("Status_OfferPlaced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_ProgressedToNextStudy_Visible As Boolean
        Get
            ' The visibility key here is "Status_ProgressedToNextStudy", while Status_Formatted
            ' describes the matching code "P" as "Progressed". User visibility code must use this
            ' key.
            Select Case MyBase.UserCodeCheckVisibility("Status_ProgressedToNextStudy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Status_RequestedCancellation_Visible As Boolean
        Get
            ' This option uses the key "Status_RequestedCancellation"; only Never or an unhandled
            ' result hides it.
            Select Case MyBase.UserCodeCheckVisibility("Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Never
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Always
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Status_ToolTip As String
        Get
            Dim strToolTip As String = UserDefinedToolTip("Status")
            If strToolTip = "" Then
                ' Falls back to the language string "Status_ToolTip", defaulting to "Status of the
                ' Member".
                strToolTip = XperiosLanguage.GetLanguageString("Status_ToolTip", "Status of the Member")
            End If
            Return strToolTip
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Study is a non-nullable Guid here even though the model value is nullable, so a missing
    ''' study cannot be expressed through this property.
    ''' </summary>
    <VSEditor("tblStudyMember", "Study")>
    Public Shadows Property Study As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' An empty model Study is returned as Guid.Empty.
                    Return Me.ItemModel.[Study].GetValueOrDefault()
                ElseIf LKStudyMemberViewModel IsNot Nothing Then
                    Return LKStudyMemberViewModel.GetValue(Of Guid)("Study")
                Else
                    ' Returning Nothing from a Guid property yields the structure's default value,
                    ' the same result the ItemModel branch gives for an unset study.
                    Return Nothing
                End If
            End If
        End Get
        Set(ByVal value As Guid)
            If Me.ItemModel IsNot Nothing Then
                ' If the model has no Study yet, the previous value is logged as Nothing.
                Dim oldValue As Guid? = Me.ItemModel.[Study]
                ' The non-nullable value is passed to the model's nullable Study. Through this
                ' setter, the model's Study can only be given a value, never cleared.
                If ChangePropertyValue(Me.ItemModel.[Study], value, "Study") Then
                    RaisePropertyChanged("Study")
                    ' The study lookup property is refreshed with the key. No visibility property
                    ' is raised for Study.
                    RaisePropertyChanged("Study_StudyLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("Study", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            Dim strValue As String = ""
            ' Falls back to the language string "Study", with "Study" as its default text.
            If UserGetLabelDsc("Study", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("Study", "Study")
            End If
            Return strValue
        End Get
    End Property

End Class
