' Holds the hire row's user code for tab switches, status text, field visibility, property changes
' and list filtering. Switching tabs starts background loads of related data without waiting for
' them. PropertyModified handles each changed property by name, setting dependent values and
' raising change notifications for derived ones. After that step, every change reruns
' CheckCalculationRequired and refreshes the toolbar, and in edit mode it also flags the parent as
' modified. Visibility and the filter read the same Status, rate flags and view modes that these
' edits set.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.ILKActivityRateViewModel.ActivityRateEnum
Imports Tortenix.Xperios.ViewModels.ILookupFilter

Partial Public Class HireViewModel

#Region "UserCode"

    ''' <summary>
    ''' Each load runs through Task.Run and is not awaited, so the base handler runs and the switch
    ''' returns before any data arrives. Tab 3 loads only while Contact_ActivityJournalLoaded is
    ''' false, and the collection change is raised before that load starts.
    ''' </summary>
    Public Overrides Sub TabIndexChanged(NewTabIndex As Integer)
        Select Case NewTabIndex
            Case 2
                Task.Run(Async Function() As Task
                             Await LoadHireRemissionEvidenceAsync()
                         End Function)
            Case 1
                Task.Run(Async Function() As Task
                             Await LoadAssignmentsAsync()
                         End Function)
            Case 3
                If Not Contact_ActivityJournalLoaded Then
                    RaisePropertyChanged(NameOf(Contact_ActivityJournalViewModelCollection))
                    Task.Run(Async Function() As Task
                                 Await LoadContactActivityJournalAsync()
                             End Function)

                End If
        End Select

        MyBase.TabIndexChanged(NewTabIndex)

    End Sub

    ' The journal is keyed on Booker, falling back to Debtor and then PupilID, as for the other
    ' pupil activities.
    Private Async Function LoadContactActivityJournalAsync() As Task
        ' The key is the first non-Nothing of Booker, Debtor and PupilID, and .Value is read from
        ' it, so at least one of the three must be set.
        Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
    End Function



    ''' <summary>
    ''' Returns True only for Status, so every other property keeps its default formatting. For "A",
    ''' no FinishDate gives "Active", a past FinishDate gives "Withdrawn" and a future one gives
    ''' "Withdrawing". An unlisted code leaves the passed-in text unchanged, but "(Linked)" is still
    ''' appended with no space, as in "Offered(Linked)".
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case propertyName
            Case NameOf(Status)
                Select Case Status
                    Case "A"
                        FormattedValue = If(FinishDate Is Nothing, "Active", If(FinishDate < DateTime.Now, "Withdrawn", "Withdrawing"))
                    Case "C"
                        FormattedValue = "Cancelled"
                    Case "D"
                        FormattedValue = "Offer Declined"
                    Case "M"
                        FormattedValue = "Modification Requested"
                    Case "O"
                        FormattedValue = "Offered"
                    Case "R"
                        FormattedValue = "Requested Cancellation"
                    Case "V"
                        FormattedValue = "Validation Required"
                    Case "W"
                        FormattedValue = "Waiting"
                End Select
                If LinkedHire Then
                    FormattedValue = $"{FormattedValue}(Linked)"
                End If
                Return True
        End Select
        Return False
    End Function

    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        ' True when the list is in EditDetail or AddPupil mode or this row is in OfferMode. It
        ' switches ResourceType and Quantity between Check and Ignore.
        Dim EditOrAddMode As Boolean = (ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail) OrElse
                                       (ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.AddPupil) OrElse
                                       (DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode)
        Select Case PropertyName
            Case NameOf(ResourceType)
                Return If(EditOrAddMode, TortenixCoreEnums.CheckVisibilityEnum.Check, TortenixCoreEnums.CheckVisibilityEnum.Ignore)
            Case NameOf(Quantity)
                ' Quantity is hidden for any category other than Hire.
                Return If(ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Hire,
                           If(EditOrAddMode, TortenixCoreEnums.CheckVisibilityEnum.Check, TortenixCoreEnums.CheckVisibilityEnum.Ignore),
                           TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case NameOf(DepositRequired)
                ' Each flag shows only when the activity rate allows it, and its amount shows only
                ' when the flag is set.
                Return If(ActivityRate_RequestDeposit, TortenixCoreEnums.CheckVisibilityEnum.Ignore, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case NameOf(DepositAmt)
                Return If(DepositRequired, TortenixCoreEnums.CheckVisibilityEnum.Check, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case NameOf(DeliveryOffered)
                Return If(ActivityRate_OfferDelivery, TortenixCoreEnums.CheckVisibilityEnum.Ignore, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case NameOf(DeliveryAmt)
                Return If(DeliveryOffered, TortenixCoreEnums.CheckVisibilityEnum.Check, TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select

    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case NameOf(PupilViewModel)
                PupilViewModel.ShowContactInfomation = True
            Case NameOf(ResourceGroup)
                ' A new group brings its own rate and ledger code and rewrites Narrative, for
                ' example "Hire of " followed by the group's description.
                ActivityRate = ResourceGroup_ActivityRate
                LedgerCode = ResourceGroup_LedgerCode
                RaisePropertyChanged(NameOf(ActivityRate_ActivityRateLK))
                RaisePropertyChanged(NameOf(ResourceGroup_ResourceGroupDsc))
                RaisePropertyChanged(NameOf(AvailableResourceTypeLK))
                LKHireViewModel.LKHireModel.ResourceGroupDsc = ResourceGroup_DisplayName
                RaisePropertyChanged(NameOf(ActivityDsc))
                Narrative = $"Hire of {ResourceGroup_ResourceGroupDsc}"
            Case NameOf(StartDate)
                ' The year is re-derived only for rows not yet in the activity or newly added. It
                ' is the year with the earliest YearEnd on or after StartDate, so a date falling
                ' between two year ends maps to the later one.
                If Not IsInActivity OrElse ItemModel.ObjectState = ObjectStateEnum.Added Then
                    'assign acdemicyear to the first one presennt in the list
                    Dim LKYear As LKAcademicYearViewModel = (From x In AcademicYearLK Where x.YearEnd >= StartDate Order By x.YearEnd).FirstOrDefault
                    If LKYear Is Nothing Then
                        DisplayMessage("ValidateAsync Start Date", "You have selected an Academic Year yet to be defined")
                        ' When no year covers the date, StartDate reverts to the old value. CObj
                        ' is needed because the generic P cannot be converted directly.
                        StartDate = CType(CObj(OldValue), DateTime?)
                    Else
                        AcademicYear = LKYear.ID
                    End If
                End If
                ' For invoice frequency "T", the calculation term becomes the first term of
                ' AcademicYear, ordered by FromDate, whose ToDate is after StartDate. If StartDate
                ' falls after every term, the term is left unchanged.
                If ServiceType_InvoiceFrequency = "T" Then
                    Try
                        For Each LKAYT In (From x In AcademicYearTermLK Where x.AcademicYear = AcademicYear Order By x.FromDate)
                            If StartDate < LKAYT.ToDate Then
                                CalculationAcademicYearTerm = LKAYT.ID
                                RaisePropertyChanged(NameOf(AcademicYearTerm_AcademicYearTermLK))
                                Exit For
                            End If
                        Next
                    Finally
                    End Try
                End If

                'Get Current Academic Year term and set calculation term
            Case NameOf(VATCode)
                VATRate = VATCode_VATCodeLK.VATRate
            Case NameOf(AcademicYear)
                RaisePropertyChanged(NameOf(AcademicYearNo))
            Case NameOf(DeliveryOffered)
                RaisePropertyChanged(NameOf(DeliveryAmt_Visible))
                ' Offering delivery also marks it as required, and withdrawing the offer clears
                ' it.
                DeliveryRequired = DeliveryOffered
            Case NameOf(DepositRequired)
                RaisePropertyChanged(NameOf(DepositAmt_Visible))
            Case NameOf(ActivityRate)
                ' Delivery and deposit follow the rate's flags. When a flag is off, the amount is
                ' zeroed; when it is on, any existing amount is kept.
                If Not ActivityRate_OfferDelivery Then
                    DeliveryOffered = False
                    DeliveryRequired = False
                    DeliveryAmt = 0
                Else
                    DeliveryOffered = True
                    DeliveryRequired = True
                End If

                If Not ActivityRate_RequestDeposit Then
                    DepositRequired = False
                    DepositAmt = 0
                Else
                    DepositRequired = True
                End If
                RaisePropertyChanged(NameOf(DeliveryOffered_Visible))
                RaisePropertyChanged(NameOf(DepositRequired_Visible))
        End Select

        ' Runs for every property, including ones with no case above.
        CheckCalculationRequired(PropertyName)
        ProcessPupilActivityViewModel?.RefreshToolBar(True)
        If EditActivity Then
            Select Case PropertyName
                ' Changes to AdditionalInformationXML do not mark the parent as modified.
                Case NameOf(AdditionalInformationXML)
                Case Else
                    ParentUpdateableViewModel.Modified = True
            End Select
        End If
    End Sub


    Public Overrides Function IncludeInFilteredList() As Boolean
        ' Rows already in the activity are always listed. Other rows are listed only when Offered,
        ' Declined, Validation Required or Waiting, so a cancelled row outside the activity is
        ' dropped.
        Return IsInActivity OrElse Status = "O" OrElse Status = "D" OrElse Status = "V" OrElse Status = "W"
    End Function









#End Region

End Class
