' Decides which plan-year fields are shown, reacts to edits by raising change notifications and
' recomputing the first diarised term, and keeps a snapshot of the term sessions and start dates
' that can be restored. The visibility rules read the parent plan's service type category, its
' LinkedToTerms flag and this year's per-term session counts. PropertyModified keeps those rules
' and DiariseFromAcademicYearTerm current as sessions change. CalculateStats tallies the
' collection's diaries into session and attendance counts and two charts. ManageSLAChangeAsync
' resets the school's SLAs when the year has changed. SaveOriginalValues must run before
' RevertChanges for the restore to bring back anything meaningful.
Partial Public Class ActivityPlanYearViewModel

#Region "Overrides"

    ''' <summary>
    ''' Determines the visiblity of the property
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        ' Each case returns Show or Hide except TeacherID, Term1Cost and the Else branch, which
        ' return Notspecified for the properties this override does not decide.
        Select Case PropertyName
            Case "ActivityRate"
                ' ActivityRate, OrderNo and DiscountType share one rule: they are shown only when
                ' the parent plan's category is StandardRate or Residential.
                If Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StandardRate OrElse Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Residential Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "OrderNo"
                If Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StandardRate OrElse Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Residential Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "DiscountType"
                If Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StandardRate OrElse Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Residential Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "Discount"
                If Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StandardRate OrElse Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Residential Then
                    ' Discount needs both the category test and a DiscountType other than "N". For
                    ' example, Residential with "N" hides it, while Residential with any other
                    ' type shows it. PropertyModified raises Discount_Visible when DiscountType
                    ' changes, so this is evaluated again.
                    If DiscountType = "N" Then Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "NoOfPupils", "SchoolYear"
                ' This rule is narrower than the one above: Residential hides NoOfPupils and
                ' SchoolYear, and only StandardRate shows them.
                If Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StandardRate Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "Term2Sessions"
                ' Term 2 to 6 session fields appear only when the plan is linked to terms and that
                ' term's lookup is set. Term1Sessions has no case here and falls to Else; when the
                ' plan is not linked, its caption changes instead in UserGetLabelDsc and
                ' UserDefinedToolTip.
                Return If(Me.ActivityPlanViewModel.LinkedToTerms = True AndAlso Me.LKAcademicYearTerm2ViewModel IsNot Nothing, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term3Sessions"
                Return If(Me.ActivityPlanViewModel.LinkedToTerms = True AndAlso Me.LKAcademicYearTerm3ViewModel IsNot Nothing, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term4Sessions"
                Return If(Me.ActivityPlanViewModel.LinkedToTerms = True AndAlso Me.LKAcademicYearTerm4ViewModel IsNot Nothing, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term5Sessions"
                Return If(Me.ActivityPlanViewModel.LinkedToTerms = True AndAlso Me.LKAcademicYearTerm5ViewModel IsNot Nothing, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term6Sessions"
                Return If(Me.ActivityPlanViewModel.LinkedToTerms = True AndAlso Me.LKAcademicYearTerm6ViewModel IsNot Nothing, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "TeacherID"
                ' A Resource owner hides the teacher field; any other owner type leaves the
                ' decision unspecified.
                Select Case Me.ActivityPlanViewModel.ParentCollection.ScheduleOwnerType
                    Case Models.XperiosEnums.ScheduleOwnerTypeEnum.Resource : Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else : Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End Select
            Case "Term1StartDate"
                ' A term's start date and cost follow its session count. For example,
                ' Term3Sessions = 0 hides Term3StartDate and Term3Cost, and Term3Sessions = 4
                ' shows them. Term1Cost is handled separately below.
                Return If(Term1Sessions > 0, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term2StartDate", "Term2Cost"
                Return If(Term2Sessions > 0, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term3StartDate", "Term3Cost"
                Return If(Term3Sessions > 0, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term4StartDate", "Term4Cost"
                Return If(Term4Sessions > 0, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term5StartDate", "Term5Cost"
                Return If(Term5Sessions > 0, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term6StartDate", "Term6Cost"
                Return If(Term6Sessions > 0, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "Term1Cost"
                ' Unlike the other term costs, Term1Cost does not depend on Term1Sessions. Charge
                ' basis "Y" or "P" hides it, and any other basis returns Notspecified.
                If ActivityRate_ActivityRateChargeBasis = "Y" OrElse ActivityRate_ActivityRateChargeBasis = "P" Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function

    Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional SetModified As Boolean = True)
        ' The base runs for every property, including those with no case below, before the
        ' dependent notifications are raised.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "ActivityRate_IsChecked"
                Me.RaisePropertyChanged(NameOf(Me.Discount_Visible))
            ' Start-date visibility depends on the session count being above zero, so it is raised
            ' again. The first term with sessions may also move, so DiariseFromAcademicYearTerm is
            ' recomputed.
            Case "Term1Sessions"
                Me.RaisePropertyChanged("Term1StartDate_Visible")
                SetDiariseFromAcademicYearTerm()
            Case "Term2Sessions"
                Me.RaisePropertyChanged("Term2StartDate_Visible")
                SetDiariseFromAcademicYearTerm()
            Case "Term3Sessions"
                Me.RaisePropertyChanged("Term3StartDate_Visible")
                SetDiariseFromAcademicYearTerm()
            Case "Term4Sessions"
                Me.RaisePropertyChanged("Term4StartDate_Visible")
                SetDiariseFromAcademicYearTerm()
            Case "Term5Sessions"
                Me.RaisePropertyChanged("Term5StartDate_Visible")
                SetDiariseFromAcademicYearTerm()
            Case "Term6Sessions"
                Me.RaisePropertyChanged("Term6StartDate_Visible")
                SetDiariseFromAcademicYearTerm()
            Case "Term1StartDate", "Term2StartDate", "Term3StartDate", "Term4StartDate", "Term5StartDate", "Term6StartDate"
                SetDiariseFromAcademicYearTerm()
            Case "Status"
                ' Copies this year's status onto the parent plan so the parent's current-year
                ' status stays in step.
                Me.ActivityPlanViewModel.CurrentActivityPlanYear_Status = Me.Status
            Case "Term1Cost", "Term2Cost", "Term3Cost", "Term4Cost", "Term5Cost", "Term6Cost"
                ' TotalCost is raised for any term cost change, so a bound total refreshes.
                Me.RaisePropertyChanged("TotalCost")
            Case "DiscountType"
                ' DiscountType decides Discount visibility through the "N" rule, and it also
                ' affects the discount's formatted, percentage and value presentation.
                Me.RaisePropertyChanged("Discount_Visible")
                Me.RaisePropertyChanged("Discount_Formatted")
                Me.RaisePropertyChanged("ShowDiscountPercentage")
                Me.RaisePropertyChanged("ShowDiscountValue")
                Me.RaisePropertyChanged("Discount")
        End Select
    End Sub

    Public Overrides Sub ModifiedChanged()
        ' Only a true value is passed up. A parent flagged by one child stays flagged when this
        ' year returns to unmodified.
        If Me.Modified Then Me.ParentCollection.ParentViewModel.Modified = True
    End Sub

    ''' <summary>
    ''' Gets returns information about userdefined calculated property
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "Term1Sessions"
                'property caption when Academic Year Term is defined Activity Plan Year TermSessions caption should not be shown
                If Me.ActivityPlanViewModel.LinkedToTerms Then
                    Return False
                Else
                    ' When the plan is not linked to terms, Term2 to Term6 sessions are hidden, so
                    ' Term1Sessions stands for all sessions and gets the generic caption.
                    FormattedValue = XperiosLanguage.GetLanguageString("TermSessions_ToolTip", "Enter Sessions")
                    Return True
                End If
            Case Else
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)
        End Select
    End Function

    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String
        Select Case PropertyName
            Case "Term1Sessions"
                ' The tooltip mirrors the label: it is term-specific when the plan is linked to
                ' terms and generic otherwise.
                If Me.ActivityPlanViewModel.LinkedToTerms Then
                    Return XperiosLanguage.GetLanguageString("Term1Sessions_ToolTip", "Enter Term 1 Sessions")
                Else
                    Return XperiosLanguage.GetLanguageString("TermSessions_ToolTip", "Enter Sessions")
                End If
            Case Else
                Return MyBase.UserDefinedToolTip(PropertyName)
        End Select
    End Function

    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        ' No lookup is filtered here; every LKName is passed to the base implementation.
        Select Case LKName
            Case Else
                Return MyBase.FilterLookup(Of T)(LKName, LKList)
        End Select
    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Diary changes apply from the first term that has sessions.
    ''' </summary>
    Private Sub SetDiariseFromAcademicYearTerm()
        ' Pairs are listed in term order, so FirstOrDefault below picks the lowest-numbered
        ' qualifying term.
        Dim Terms = {New With {.Sessions = Term1Sessions, .Term = LKAcademicYearTerm1ViewModel},
                     New With {.Sessions = Term2Sessions, .Term = LKAcademicYearTerm2ViewModel},
                     New With {.Sessions = Term3Sessions, .Term = LKAcademicYearTerm3ViewModel},
                     New With {.Sessions = Term4Sessions, .Term = LKAcademicYearTerm4ViewModel},
                     New With {.Sessions = Term5Sessions, .Term = LKAcademicYearTerm5ViewModel},
                     New With {.Sessions = Term6Sessions, .Term = LKAcademicYearTerm6ViewModel}}
        ' A term qualifies only with sessions above zero and its lookup set. For example, with
        ' Term1Sessions = 0 and Term2Sessions = 5, Term2's ID is chosen. If Term2's lookup is
        ' Nothing, the search moves on to Term3 and later terms.
        Dim FirstTerm = Terms.FirstOrDefault(Function(x) x.Sessions > 0 AndAlso x.Term IsNot Nothing)
        ' The cast gives the If expression the type Guid?. Without it, Nothing would convert to a
        ' default Guid instead of null when no term qualifies.
        DiariseFromAcademicYearTerm = If(FirstTerm Is Nothing, CType(Nothing, Guid?), FirstTerm.Term.ID)
    End Sub

    Private Sub RevertChanges()
        ' Restores the values captured by SaveOriginalValues. OrgFrequency is captured there but
        ' is not restored here.
        Term1Sessions = OrgTerm1Sessions
        Term2Sessions = OrgTerm2Sessions
        Term3Sessions = OrgTerm3Sessions
        Term4Sessions = OrgTerm4Sessions
        Term5Sessions = OrgTerm5Sessions
        Term6Sessions = OrgTerm6Sessions
        Term1StartDate = OrgTerm1Start
        Term2StartDate = OrgTerm2Start
        Term3StartDate = OrgTerm3Start
        Term4StartDate = OrgTerm4Start
        Term5StartDate = OrgTerm5Start
        Term6StartDate = OrgTerm6Start
    End Sub

    Public Sub RefreshVisibles()
        ' The visibility rules read the parent plan's category and LinkedToTerms, and changes to
        ' those raise nothing through this object's PropertyModified. This method raises the
        ' dependent properties again so bindings can re-query them.
        RaisePropertyChanged(NameOf(ActivityRate_Visible))
        RaisePropertyChanged("OrderNo_Visible")
        RaisePropertyChanged(NameOf(Discount_Visible))
        RaisePropertyChanged(NameOf(NoOfPupils_Visible))
        RaisePropertyChanged(NameOf(SchoolYear_Visible))
        RaisePropertyChanged(NameOf(Term1Sessions_Label))
        RaisePropertyChanged(NameOf(Term1Sessions_Visible))
        RaisePropertyChanged(NameOf(Term2Sessions_Visible))
        RaisePropertyChanged(NameOf(Term3Sessions_Visible))
        RaisePropertyChanged(NameOf(Term4Sessions_Visible))
        RaisePropertyChanged(NameOf(Term5Sessions_Visible))
        RaisePropertyChanged(NameOf(Term6Sessions_Visible))
        RaisePropertyChanged(NameOf(AvailableActivityRateLK))
        RaisePropertyChanged(NameOf(EnforceSessions_Visible))
        RaisePropertyChanged(NameOf(AvailableActivityRateLK))
    End Sub

    Public Sub CalculateStats()
        ' Scheduled is the planned total across all six terms. The other counters are reset
        ' because the loop below adds to them with +=.
        ScheduledSessionCount = Term1Sessions + Term2Sessions + Term3Sessions + Term4Sessions + Term5Sessions + Term6Sessions
        RemainingSessionCount = 0
        DeliveredSessionCount = 0
        UndeliveredSessionCount = 0
        ExpectedAttendance = 0
        ActualAttendance = 0
        Try
            ' Only diaries for this plan year held by a school or centre (its session entries) are
            ' counted. The If(..., False) turns a comparison that yields Nothing into False,
            ' so diaries with a null year or category are left out.
            Dim DiaryList = ActivityPlanViewModelCollection.DiaryViewModelCollection.VmList.ToList.Where(Function(itm) If(itm.ActivityPlanYear = Me.ActivityPlanYear AndAlso (itm.ContactCategory = Models.XperiosEnums.ContactCategoryEnum.School OrElse itm.ContactCategory = Models.XperiosEnums.ContactCategoryEnum.Centre), False)).ToList
            For Each itm In DiaryList
                'Tally Task Results
                If itm.TaskResult Is Nothing Then
                    RemainingSessionCount += 1
                Else
                    If itm.TaskResult_MarkAsDelivered Then DeliveredSessionCount += 1
                    If Not itm.TaskResult_MarkAsDelivered Then UndeliveredSessionCount += 1
                End If
                'Tally Actual Attendance if Tasks has been actioned
                If itm.TaskResult IsNot Nothing Then
                    ' Attendance comes only from delivered diaries. Each child pupil diary adds
                    ' one expected, and one actual only when a register key is set and marks the
                    ' pupil present. For example, a delivered diary with 4 pupils, 3 present, adds
                    ' 4 expected and 3 actual; an undelivered diary adds nothing.
                    For Each jtm In itm.ChildPupilDiaryViewModelList
                        If itm.TaskResult_MarkAsDelivered Then
                            ExpectedAttendance += 1
                            If jtm.RegisterKey IsNot Nothing AndAlso jtm.RegisterKey_Present Then Me.ActualAttendance += 1
                        End If
                    Next
                End If
            Next
            Dim SeriesList = New List(Of ChartStringValuePair) From {
                New ChartStringValuePair With {.Label = $"Remaining {RemainingSessionCount}", .Value = RemainingSessionCount},
                New ChartStringValuePair With {.Label = $"Delivered {DeliveredSessionCount}", .Value = DeliveredSessionCount},
                New ChartStringValuePair With {.Label = $"Undelivered {UndeliveredSessionCount}", .Value = UndeliveredSessionCount}
                }
            ' The delivery chart is given a new list on each run, while the attendance chart below
            ' is cleared and refilled in place.
            DeliveryChart.ChartCollection = SeriesList
            DeliveryChart.Refresh()

            AttendanceChart.ChartCollection.Clear()
            ' With nothing expected, the attendance chart gets no series and shows a message
            ' instead.
            If ExpectedAttendance > 0 Then
                AttendanceChart.ChartCollection.Add(New ChartStringValuePair With {.Label = $"Expected {ExpectedAttendance}", .Value = ExpectedAttendance})
                AttendanceChart.ChartCollection.Add(New ChartStringValuePair With {.Label = $"Actual {ActualAttendance}", .Value = ActualAttendance})
            Else
                AttendanceChart.NoDataMessage = $"No delivered lessons with pupils attached"
            End If

            ' This is cleared only when the whole calculation finishes. If an exception
            ' occurs, it stays set, the counters keep whatever was tallied up to that
            ' point and the error is shown.
            CalculationRequired = False
        Catch ex As Exception
            DisplayErrorMessage("Calculate Stats", ex)
        End Try

    End Sub

    Public Sub SaveOriginalValues()
        OrgFrequency = Me.Frequency
        OrgTerm1Sessions = Term1Sessions
        OrgTerm2Sessions = Term2Sessions
        OrgTerm3Sessions = Term3Sessions
        OrgTerm4Sessions = Term4Sessions
        OrgTerm5Sessions = Term5Sessions
        OrgTerm6Sessions = Term6Sessions
        OrgTerm1Start = Term1StartDate
        OrgTerm2Start = Term2StartDate
        OrgTerm3Start = Term3StartDate
        OrgTerm4Start = Term4StartDate
        OrgTerm5Start = Term5StartDate
        OrgTerm6Start = Term6StartDate
    End Sub

    ''' <summary>
    ''' A change to the sessions a school has agreed to (this year deleted, or changed) sends that
    ''' school's SLA for the year's academic year back to pending and unsigned, as the RevokeSLA
    ''' command does, to be released and signed again; it is saved with the plan list's SLAs. A
    ''' plan with no school, or an unchanged year, leaves the SLAs alone.
    ''' </summary>
    Public Async Function ManageSLAChangeAsync(YearDeleted As Boolean) As Task(Of ServerReplyContext)
        Dim SchoolID As Guid? = ActivityPlanViewModel?.SchoolID
        ' With no school on the plan, or a year that is neither deleted nor modified, a new reply
        ' is returned and nothing is loaded.
        If SchoolID Is Nothing OrElse Not (YearDeleted OrElse Modified) Then Return New ServerReplyContext

        ' The school's SLAs are loaded into the collection before filtering. A failed reply is
        ' handed back so the caller sees the error.
        Dim Reply = Await ActivityPlanViewModelCollection.LoadSLAsAsync(SchoolID.Value)
        If Not Reply.Success Then Return Reply

        ' The matching SLAs are copied with ToList before the awaited loads. A load failure
        ' returns at once, and SLAs changed earlier in the loop keep their pending status in
        ' memory.
        For Each SLAViewModel In ActivityPlanViewModelCollection.SLAViewModelCollection.VmList.Where(Function(x) x.ContactID = SchoolID.Value AndAlso x.AcademicYear = AcademicYear).ToList
            Reply = Await SLAViewModel.EnsureItemLoadedAsync()
            If Not Reply.Success Then Return Reply
            SLAViewModel.Status = SLAModel.StatusEnum.Pending
            SLAViewModel.AgreementSigned = Nothing
        Next

        Return New ServerReplyContext
    End Function

#End Region

End Class
