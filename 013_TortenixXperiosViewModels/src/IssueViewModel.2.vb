' Exposes the fields of one issue record to data binding. Each value property reads from ItemModel
' when one is loaded, otherwise from LKIssueViewModel by field name, and otherwise returns
' Nothing; in design mode it returns a fixed sample. Setters write only through ItemModel:
' ChangePropertyValue applies the value, change notifications go out for the property and anything
' derived from it, then the item, the owning collection and this view model are flagged as
' modified and PropertyModified receives the old value. The companion _Label, _ToolTip, _Formatted
' and _Visible properties ask a user hook first (UserGetLabelDsc, UserDefinedToolTip,
' UserGetFormattedValue, UserCodeCheckVisibility) and use a localized default or a built-in rule
' only when the hook gives nothing. The _IsChecked properties present whether a nullable Guid
' field is set as a boolean checkbox.
Partial Public Class IssueViewModel
    Inherits ListModifyItemBaseViewModel

    Public ReadOnly Property IssueStatus_Formatted As String
        Get
            ' Starts empty so that an unknown code or a declined hook can never return Nothing. If
            ' UserGetFormattedValue returns True, whatever it left in ReturnVal is returned
            ' unchanged and the built-in mapping is skipped.
            Dim ReturnVal As String = ""
            If Not UserGetFormattedValue("IssueStatus", ReturnVal) Then
                ' Maps the stored one-letter code to display text. For example, IssueStatus "R"
                ' gives "Resolved" and "W" gives "Awaiting Development". Nothing compares equal to
                ' "" in a Visual Basic string Select, so an unset status also falls through to
                ' Case Else.
                Select Case IssueStatus
                    Case "A"
                        ReturnVal = "Awaiting Software Release"
                    Case "C"
                        ReturnVal = "Closed"
                    Case "D"
                        ReturnVal = "InDevelopment"
                    Case "F"
                        ReturnVal = "Feature Request"
                    Case "H"
                        ReturnVal = "With Help Desk"
                    Case "N"
                        ReturnVal = "RequiresConsultation"
                    Case "R"
                        ReturnVal = "Resolved"
                    Case "T"
                        ReturnVal = "With A Team"
                    Case "U"
                        ReturnVal = "With User"
                    Case "W"
                        ReturnVal = "Awaiting Development"

                    ' Any code not listed above, including an empty or unset status, shows as
                    ' blank text rather than as the raw letter.
                    Case Else
                        ReturnVal = ""
                End Select

            End If
            Return ReturnVal
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes that IssueStatus_Formatted decodes.
    ''' </summary>
    <Core.VSEditor("tblIssue", "IssueStatus", MaxLength:=1)>
    Public Property IssueStatus As String

        Get
            ' The design-mode sample "A" lets a designer preview show the formatted text "Awaiting
            ' Software Release".
            If (Bootstrapper.IsDesignMode()) Then
                Return "A"
            End If

            ' Source order is the loaded ItemModel, then the lookup view model's stored value,
            ' then Nothing when neither exists.
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueStatus
            Else
                If LKIssueViewModel IsNot Nothing Then
                    Return LKIssueViewModel.GetValue(Of String)("IssueStatus")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment, for example from a binding that clears the control, is ignored
            ' and leaves the stored status as it was. An empty string is still written.
            If value Is Nothing Then
                Exit Property
            End If


            ' When there is no ItemModel the assignment is dropped silently, so values served from
            ' LKIssueViewModel cannot be changed through this property.
            If (ItemModel IsNot Nothing) Then
                ' The old value is captured before ChangePropertyValue runs so that
                ' PropertyModified receives the value as it was before the assignment.
                Dim OldValue As String = ItemModel.IssueStatus
                ' Notifications fire only when ChangePropertyValue reports a change.
                ' IssueStatus_Formatted is notified too because its text is derived from this
                ' code.
                If ChangePropertyValue(ItemModel.IssueStatus, value, "IssueStatus") Then
                    RaisePropertyChanged("IssueStatus")
                    RaisePropertyChanged("IssueStatus_Formatted")
                End If
                ' The steps from here run whether or not the value changed. Assigning the same
                ' code again therefore still flags the item, the parent collection (only when
                ' Attached) and this view model as modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("IssueStatus", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property IssueStatus_Label As String
        Get
            Dim ReturnVal As String = ""
            ' When the user hook supplies no label, the localized string keyed "IssueStatus" is
            ' used, with "Issue Status" as the fallback text.
            If UserGetLabelDsc("IssueStatus", ReturnVal) = False Then
                ReturnVal = XperiosLanguage.GetLanguageString("IssueStatus", "Issue Status")
            End If
            Return ReturnVal
        End Get
    End Property
    Public ReadOnly Property IssueStatus_Visible As Boolean
        Get

            ' Hide and Show from the user hook override everything else. With Notspecified, an
            ' empty field is hidden only in Normal view mode and is always shown in other modes.
            Select Case UserCodeCheckVisibility("IssueStatus")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim bHasData = True
                    ' For example, with ViewMode Normal and IssueStatus Nothing or "", the test
                    ' Nothing = "" is True in Visual Basic, so the field is hidden. In any other
                    ' view mode it stays visible even when empty.
                    If ViewMode = ViewModeEnum.Normal Then
                        If IssueStatus = "" Then
                            bHasData = False
                        End If
                    End If
                    Return bHasData

            End Select
            ' Reached only when the hook returns a value not listed above, and in that case the
            ' field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' There is one of these properties per status code, each keyed by its own name in
    ''' UserCodeCheckVisibility. Unlike IssueStatus_Visible, none of them checks for data, so only
    ''' an explicit Hide from the hook makes them False.
    ''' </summary>
    Public ReadOnly Property IssueStatus_AwaitRelease_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_AwaitRelease")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            ' Any hook value other than the three listed returns False here, as in every other
            ' _Visible property.
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_Closed_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_Closed")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_InDevelopment_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_InDevelopment")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_FeatureRequest_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_FeatureRequest")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_HelpDesk_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_HelpDesk")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This and the following status-specific visibility properties repeat the same three-way rule
    ''' with their own hook keys.
    ''' </summary>
    Public ReadOnly Property IssueStatus_RequiresConsultation_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_RequiresConsultation")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_Resolved_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_Resolved")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_WithTeam_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_WithTeam")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_WithUser_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_WithUser")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_AwaitingDevelopment_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueStatus_AwaitingDevelopment")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueStatus_ToolTip As String
        Get
            ' An empty or Nothing result from the user hook counts as no tooltip, because Nothing
            ' = "" is True. In that case the localized "IssueStatus_ToolTip" string is used.
            Dim ReturnVal As String = UserDefinedToolTip("IssueStatus")

            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("IssueStatus_ToolTip", "Current Status of the Issue")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' The column allows up to 100 characters. This view model does not enforce that limit; the
    ''' attribute only declares it.
    ''' </summary>
    <Core.VSEditor("tblIssue", "IssueSummary", MaxLength:=100)>
    Public Property IssueSummary As String

        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return "(IssueSummary Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueSummary
            Else
                If LKIssueViewModel IsNot Nothing Then
                    Return LKIssueViewModel.GetValue(Of String)("IssueSummary")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            If value Is Nothing Then
                Exit Property
            End If


            If (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.IssueSummary
                ' Only IssueSummary itself is notified, because no formatted or derived property
                ' reads it in this class.
                If ChangePropertyValue(ItemModel.IssueSummary, value, "IssueSummary") Then
                    RaisePropertyChanged("IssueSummary")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' As with the other setters, the modified flags and PropertyModified run even when
                ' the summary text is unchanged.
                PropertyModified(Of String)("IssueSummary", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property IssueSummary_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("IssueSummary", ReturnVal) = False Then
                ReturnVal = XperiosLanguage.GetLanguageString("IssueSummary", "Issue Summary")
            End If
            Return ReturnVal
        End Get
    End Property
    Public ReadOnly Property IssueSummary_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueSummary")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim bHasData = True
                    If ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode, a summary that is Nothing or "" hides the field
                        ' unless the user hook returns Show.
                        If IssueSummary = "" Then
                            bHasData = False
                        End If
                    End If
                    Return bHasData

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property IssueSummary_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("IssueSummary")

            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("IssueSummary_ToolTip", "Enter Issue Summary")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' There is no MaxLength on this field because it holds a nullable Guid rather than text.
    ''' </summary>
    <Core.VSEditor("tblIssue", "IssueTeam")>
    Public Property IssueTeam As Nullable(Of Guid)

        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Returns ItemModel's value when it is set and an empty Nullable when it is not,
                ' so callers can rely on HasValue.
                If ItemModel.IssueTeam.HasValue Then
                    Return ItemModel.IssueTeam
                Else
                    Return Nothing
                End If
            Else
                If LKIssueViewModel IsNot Nothing Then
                    ' The lookup view model is asked for a nullable Guid, so an unset team comes
                    ' back as an empty Nullable.
                    Return LKIssueViewModel.GetValue(Of Nullable(Of Guid))("IssueTeam")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            ' Unlike the string setters, there is no Nothing guard here, so assigning Nothing
            ' clears the team. IssueTeam_IsChecked relies on this to untick.
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.IssueTeam
                If ChangePropertyValue(ItemModel.IssueTeam, value, "IssueTeam") Then
                    ' IssueTeam_Visible depends on whether a team is set, and
                    ' IssueTeam_IssueTeamLK presents the same selection, so both are refreshed
                    ' along with the value.
                    RaisePropertyChanged("IssueTeam")
                    RaisePropertyChanged("IssueTeam_Visible")
                    RaisePropertyChanged("IssueTeam_IssueTeamLK")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Nullable(Of Guid))("IssueTeam", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property IssueTeam_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("IssueTeam", ReturnVal) = False Then
                ReturnVal = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Acts as a checkbox over whether a team is assigned. The getter has no state of its own and
    ''' simply reflects IssueTeam.HasValue.
    ''' </summary>
    Public Property IssueTeam_IsChecked As Boolean
        Get
            Return IssueTeam.HasValue
        End Get
        Set(value As Boolean)
            ' The checked state is captured before any change so that PropertyModified receives
            ' the state as it was.
            Dim bOldValue As Boolean = IssueTeam.HasValue
            ' Unticking clears the team through the IssueTeam setter, which marks the record
            ' modified and notifies the dependent properties.
            If value = False Then
                IssueTeam = Nothing

            Else

                ' With no available teams, a message is shown and nothing is assigned. The getter
                ' therefore still returns whatever IssueTeam held before.
                If AvailableIssueTeamLK.Count = 0 Then
                    BaseViewModel.DisplayMessage("Select " & IssueTeam_Label, "No 'Issue Teams' found. Please close this form and define at least one 'Issue Team' in order to select this option")
                Else
                    ' Ticking selects the first entry of AvailableIssueTeamLK by assigning it to
                    ' IssueTeam_IssueTeamLK. The order of that list decides which team becomes the
                    ' default.
                    IssueTeam_IssueTeamLK = AvailableIssueTeamLK(0)
                    RaisePropertyChanged("IssueTeam_IssueTeamLK")
                End If

            End If
            ' These notifications fire on every path, including the no-teams path, so bound
            ' controls re-read the actual checked state and visibility rather than keeping the
            ' value the user clicked.
            RaisePropertyChanged("IssueTeam_IsChecked")
            RaisePropertyChanged("IssueTeam_Visible")
            ' IssueTeam_IsChecked is reported to PropertyModified separately from any IssueTeam
            ' change reported by the setter above.
            PropertyModified(Of Boolean)("IssueTeam_IsChecked", bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property IssueTeam_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("IssueTeam")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim bHasData = True
                    If ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode, an unset team hides the field unless the user hook
                        ' returns Show.
                        If IssueTeam.HasValue = False Then
                            bHasData = False
                        End If
                    End If
                    Return bHasData

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IssueTeam_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("IssueTeam")

            If ReturnVal = "" Then
                ' Used only when UserDefinedToolTip returns an empty or Nothing string for
                ' "IssueTeam".
                ReturnVal = XperiosLanguage.GetLanguageString("IssueTeam_ToolTip", "Enter Issue Team")
            End If
            Return ReturnVal
        End Get
    End Property

    Public ReadOnly Property LastUpdateDateTime_Formatted As String
        Get
            Dim ReturnVal As String = ""
            If Not UserGetFormattedValue("LastUpdateDateTime", ReturnVal) Then
                ' Formats with the current thread's UI culture: a two-digit day, the culture's
                ' abbreviated month name and a two-digit year, joined by hyphens. The month text
                ' therefore changes with the UI language, while the order of day, month and year
                ' stays fixed.
                ReturnVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastUpdateDateTime)
            End If
            Return ReturnVal
        End Get
    End Property

    <Core.VSEditor("tblIssue", "LastUpdateDateTime")>
    Public Property LastUpdateDateTime As DateTime

        Get
            If (Bootstrapper.IsDesignMode()) Then
                ' The string literal is converted implicitly to a DateTime by Visual Basic, so the
                ' preview depends on that conversion succeeding under the current culture.
                Return "01-Jan-2000"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.LastUpdateDateTime
            Else
                If LKIssueViewModel IsNot Nothing Then
                    Return LKIssueViewModel.GetValue(Of DateTime)("LastUpdateDateTime")
                End If
            End If
            ' For a DateTime, Nothing is the default value DateTime.MinValue, not a null. Callers
            ' cannot tell "no source" apart from a stored minimum date.
            Return Nothing
        End Get
        Set(value As DateTime)

            ' There is no Nothing guard because DateTime is a value type. An assigned Nothing
            ' arrives as DateTime.MinValue and is written like any other date.
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As DateTime = ItemModel.LastUpdateDateTime
                If ChangePropertyValue(ItemModel.LastUpdateDateTime, value, "LastUpdateDateTime") Then
                    RaisePropertyChanged("LastUpdateDateTime")
                    ' LastUpdateDateTime_Formatted is derived from this value, so it is notified
                    ' along with the value itself.
                    RaisePropertyChanged("LastUpdateDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of DateTime)("LastUpdateDateTime", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property LastUpdateDateTime_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("LastUpdateDateTime", ReturnVal) = False Then
                ReturnVal = XperiosLanguage.GetLanguageString("LastUpdateDateTime", "Last Update Date Time")
            End If
            Return ReturnVal
        End Get
    End Property
    Public ReadOnly Property LastUpdateDateTime_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("LastUpdateDateTime")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim bHasData = True
                    If ViewMode = ViewModeEnum.Normal Then
                        ' Comparing with Nothing tests for DateTime.MinValue. An unset date, or
                        ' one read with no source available, hides the field in Normal view mode.
                        If LastUpdateDateTime = Nothing Then
                            bHasData = False
                        End If
                    End If
                    Return bHasData

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property LastUpdateDateTime_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("LastUpdateDateTime")

            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("LastUpdateDateTime_ToolTip", "Enter Last Update Date Time")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' The column allows up to 255 characters. As with the other text fields, only the attribute
    ''' carries that limit.
    ''' </summary>
    <Core.VSEditor("tblIssue", "RaisedByEmail", MaxLength:=255)>
    Public Property RaisedByEmail As String

        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return "(RaisedByEmail Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RaisedByEmail
            Else
                If LKIssueViewModel IsNot Nothing Then
                    Return LKIssueViewModel.GetValue(Of String)("RaisedByEmail")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' A Nothing assignment is ignored here as well, so the email cannot be cleared to
            ' Nothing through binding, only to an empty string.
            If value Is Nothing Then
                Exit Property
            End If


            If (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.RaisedByEmail
                If ChangePropertyValue(ItemModel.RaisedByEmail, value, "RaisedByEmail") Then
                    RaisePropertyChanged("RaisedByEmail")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("RaisedByEmail", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property RaisedByEmail_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("RaisedByEmail", ReturnVal) = False Then
                ReturnVal = XperiosLanguage.GetLanguageString("RaisedByEmail", "Raised By Email")
            End If
            Return ReturnVal
        End Get
    End Property
    Public ReadOnly Property RaisedByEmail_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("RaisedByEmail")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim bHasData = True
                    If ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode, an email that is Nothing or "" hides the field
                        ' unless the user hook returns Show.
                        If RaisedByEmail = "" Then
                            bHasData = False
                        End If
                    End If
                    Return bHasData

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RaisedByEmail_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("RaisedByEmail")

            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("RaisedByEmail_ToolTip", "Enter Raised By Email")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' The column allows up to 50 characters. The getter and setter follow the same pattern as
    ''' RaisedByEmail.
    ''' </summary>
    <Core.VSEditor("tblIssue", "RaisedByName", MaxLength:=50)>
    Public Property RaisedByName As String

        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return "(RaisedByName Value)"
            End If

            If ItemModel IsNot Nothing Then
                Return ItemModel.RaisedByName
            Else
                If LKIssueViewModel IsNot Nothing Then
                    Return LKIssueViewModel.GetValue(Of String)("RaisedByName")
                End If
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Nothing is ignored and the stored name is kept, while an empty string is written
            ' through.
            If value Is Nothing Then
                Exit Property
            End If


            If (ItemModel IsNot Nothing) Then
                Dim OldValue As String = ItemModel.RaisedByName
                If ChangePropertyValue(ItemModel.RaisedByName, value, "RaisedByName") Then
                    RaisePropertyChanged("RaisedByName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("RaisedByName", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property RaisedByName_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("RaisedByName", ReturnVal) = False Then
                ReturnVal = XperiosLanguage.GetLanguageString("RaisedByName", "Raised By Name")
            End If
            Return ReturnVal
        End Get
    End Property
    Public ReadOnly Property RaisedByName_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("RaisedByName")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim bHasData = True
                    If ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode, a name that is Nothing or "" hides the field unless
                        ' the user hook returns Show.
                        If RaisedByName = "" Then
                            bHasData = False
                        End If
                    End If
                    Return bHasData

            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property RaisedByName_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("RaisedByName")

            If ReturnVal = "" Then
                ReturnVal = XperiosLanguage.GetLanguageString("RaisedByName_ToolTip", "Enter Raised By Name")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid field read and written like IssueTeam, but its setter does not notify any
    ''' lookup-selection property.
    ''' </summary>
    <Core.VSEditor("tblIssue", "RaisedByZendevioID")>
    Public Property RaisedByZendevioID As Nullable(Of Guid)

        Get
            If (Bootstrapper.IsDesignMode()) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                If ItemModel.RaisedByZendevioID.HasValue Then
                    Return ItemModel.RaisedByZendevioID
                Else
                    Return Nothing
                End If
            Else
                If LKIssueViewModel IsNot Nothing Then
                    Return LKIssueViewModel.GetValue(Of Nullable(Of Guid))("RaisedByZendevioID")
                End If
            End If
            Return Nothing
        End Get
        Set(value As Nullable(Of Guid))
            ' There is no Nothing guard, so assigning Nothing clears the ID. Both branches of
            ' RaisedByZendevioID_IsChecked assign Nothing through this setter.
            If (ItemModel IsNot Nothing) Then
                Dim OldValue As Nullable(Of Guid) = ItemModel.RaisedByZendevioID
                If ChangePropertyValue(ItemModel.RaisedByZendevioID, value, "RaisedByZendevioID") Then
                    RaisePropertyChanged("RaisedByZendevioID")
                    ' RaisedByZendevioID_Visible is notified because, in Normal view mode, it
                    ' depends on whether the ID has a value.
                    RaisePropertyChanged("RaisedByZendevioID_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Nullable(Of Guid))("RaisedByZendevioID", OldValue, True)
            End If

        End Set
    End Property

    Public ReadOnly Property RaisedByZendevioID_Label As String
        Get
            Dim ReturnVal As String = ""
            If UserGetLabelDsc("RaisedByZendevioID", ReturnVal) = False Then
                ReturnVal = XperiosLanguage.GetLanguageString("RaisedByZendevioID", "Raised By Zendevio ID")
            End If
            Return ReturnVal
        End Get
    End Property

    ''' <summary>
    ''' Both branches clear the ID, so setting this to True never gives RaisedByZendevioID a value
    ''' and the getter stays False until the ID is set directly. Change notifications and
    ''' PropertyModified still fire with the previous checked state.
    ''' </summary>
    Public Property RaisedByZendevioID_IsChecked As Boolean
        Get
            Return RaisedByZendevioID.HasValue
        End Get
        Set(value As Boolean)
            Dim bOldValue As Boolean = RaisedByZendevioID.HasValue
            If value = False Then
                RaisedByZendevioID = Nothing

            Else
                RaisedByZendevioID = Nothing

            End If
            RaisePropertyChanged("RaisedByZendevioID_IsChecked")
            RaisePropertyChanged("RaisedByZendevioID_Visible")
            PropertyModified(Of Boolean)("RaisedByZendevioID_IsChecked", bOldValue, True)
        End Set
    End Property
    Public ReadOnly Property RaisedByZendevioID_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("RaisedByZendevioID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim bHasData = True
                    If ViewMode = ViewModeEnum.Normal Then
                        ' In Normal view mode, an unset ID hides the field unless the user hook
                        ' returns Show. In other view modes it stays visible even when empty.
                        If RaisedByZendevioID.HasValue = False Then
                            bHasData = False
                        End If
                    End If
                    Return bHasData

            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RaisedByZendevioID_ToolTip As String
        Get
            Dim ReturnVal As String = UserDefinedToolTip("RaisedByZendevioID")

            If ReturnVal = "" Then
                ' Used only when UserDefinedToolTip returns an empty or Nothing string for
                ' "RaisedByZendevioID".
                ReturnVal = XperiosLanguage.GetLanguageString("RaisedByZendevioID_ToolTip", "Enter Raised By Zendevio ID")
            End If
            Return ReturnVal
        End Get
    End Property

End Class
