' Adds the group-membership behaviour of a pupil activity view model. It maps the one-letter
' Status code to a date, an icon colour, a tooltip and a formatted status text, and it decides
' which fields can be edited. Tab changes start background loads for charges, evidence, statement
' and journal, and then refresh the toolbar. After each edit, PropertyModified runs the base
' handling first. It then fixes up the academic year, the calculation term or the VAT rate, checks
' whether a recalculation is needed and refreshes the owning toolbar.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.Extentions

Partial Public Class GroupMemberViewModel

    Public ReadOnly Property ShowGroupMemberHistory As Boolean
        Get
            ' History is shown only when the parent collection's academic-year filter is checked
            ' and at least one history entry exists.
            Return Me.ParentCollection.AcademicYearFilter_IsChecked AndAlso Me.GroupMemberHistory.Count > 0
        End Get
    End Property









    Public Overrides ReadOnly Property ActivityDate As Date
        Get
            Dim GetDate
            ' Picks the date that best represents the current status. Statuses A, M, R and S use
            ' StartDate, C uses FinishDate, O uses OfferDate, and D, W, V and any unknown code use
            ' ApplicationDateTime.
            Select Case Me.Status

                Case "A", "M", "R"
                    GetDate = Me.StartDate
                Case "C"
                    GetDate = Me.FinishDate
                Case "O"
                    GetDate = Me.OfferDate
                Case "D"
                    GetDate = Me.ApplicationDateTime
                Case "W"
                    GetDate = Me.ApplicationDateTime
                Case "V"
                    GetDate = Me.ApplicationDateTime
                Case "S"
                    GetDate = Me.StartDate
                Case Else
                    GetDate = Me.ApplicationDateTime
            End Select
            ' An unset chosen date falls back to ApplicationDateTime, and then to the current
            ' time. For example, status C with no FinishDate yields ApplicationDateTime, or
            ' Date.Now if that is also unset.
            If GetDate = Nothing Then GetDate = If(Me.ApplicationDateTime = Nothing, Date.Now, Me.ApplicationDateTime)
            Return GetDate
        End Get
    End Property


    Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            Select Case Me.Status
                Case "A"
                    ' An active member with a FinishDate counts as withdrawn, which matches the
                    ' "Withdrawn" tooltip below. Statuses M and R reach Case Else, so they show
                    ' Green with an empty tooltip.
                    Return If(Me.FinishDate Is Nothing, TortenixCoreEnums.StandardColoursEnum.Green, TortenixCoreEnums.StandardColoursEnum.Orange)
                Case "C"
                    Return TortenixCoreEnums.StandardColoursEnum.Orange
                Case "O"
                    Return TortenixCoreEnums.StandardColoursEnum.Blue
                Case "D"
                    Return TortenixCoreEnums.StandardColoursEnum.Orange
                Case "S"
                    Return TortenixCoreEnums.StandardColoursEnum.Purple
                Case "V"
                    Return TortenixCoreEnums.StandardColoursEnum.Red
                Case "W"
                    Return TortenixCoreEnums.StandardColoursEnum.Red
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.Green
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIcon As String
        Get
            ' The icon is fixed, and only its colour and tooltip vary with Status.
            Return "TransferNone"
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconToolTip As String
        Get
            Select Case Me.Status
                Case "A"
                    Return If(Me.FinishDate Is Nothing, "Active", "Withdrawn")
                Case "C"
                    Return "Cancelled"
                Case "O"
                    Return "Offered"
                Case "D"
                    Return "Offer Rejected"
                Case "S"
                    Return "Submitted for Audition"
                Case "V"
                    Return "Validation Required"
                Case "W"
                    Return "Waiting List"
                Case Else
                    Return ""
            End Select
        End Get
    End Property





    Public ReadOnly Property Evidence_Header As String
        Get
            ' Passes a language key together with the English text "Evidence".
            Return XperiosLanguage.GetLanguageString("Evidence_Label", "Evidence")
        End Get
    End Property

    Public ReadOnly Property PupilDisplayName As String
        Get
            Return Me.LKGroupMemberViewModel.DisplayName
        End Get
    End Property


    Public Overrides Function AllowWithdrawal() As Boolean
        ' Withdrawal is allowed for an active member with no FinishDate, or for status R. An
        ' active member who already has a FinishDate cannot be withdrawn again.
        Return (Me.Status = "A" AndAlso Me.FinishDate Is Nothing) OrElse Me.Status = "R"
    End Function

    ''' <summary>
    ''' Tab 2 loads evidence and 6 the journal. The loads run without
    ''' being awaited, so the toolbar refresh below happens before they finish.
    ''' </summary>
    Public Overrides Sub TabIndexChanged(NewTabIndex As Integer)
        Select Case NewTabIndex
            Case 2
                Task.Run(Async Function()
                             Dim ServerReply = Await Me.LoadLookupGroupEvidenceAsync()
                         End Function)

            Case 1
                Task.Run(Async Function()
                             Dim ServerReply = Await Me.GetAdditionalChargesAsync()
                         End Function)

            Case 3
                Task.Run(Async Function()
                             Dim ServerReply = Await Me.GetPupilStatementAsync()
                         End Function)

            Case 6  'Journal
                If Not Me.Contact_ActivityJournalLoaded Then
                    ' Raises the change notification for the journal collection before the load
                    ' starts, and only when the journal flag is not set.
                    Me.RaisePropertyChanged("Contact_ActivityJournalViewModelCollection")
                    Task.Run(Async Function()
                                 Dim ServerReply = Await Me.Contact_LoadActivityJournalAsync()
                             End Function)
                End If
        End Select
        ' Runs after every tab change, including tabs that start no load.
        Me.ParentUpdateableViewModel.RefreshToolBar(True)
    End Sub

    ''' <summary>
    ''' The journal is keyed on Booker, falling back to Debtor and then PupilID, as for the other
    ''' pupil activities.
    ''' </summary>
    Public Async Function Contact_LoadActivityJournalAsync() As Task(Of ServerReplyContext)
        Await Me.ProcessLoadJournalAsync(If(Me.Booker, If(Me.Debtor, Me.PupilID)).Value)
        Return New ServerReplyContext
    End Function

    Public Overrides Function UserGetFormattedValue(ByVal propertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case propertyName
            Case "Status"
                ' A pending transfer overrides every status.
                If Me.TransferRequired Then
                    FormattedValue = "Transfer in Progress"
                    Return True
                ElseIf Me.Status = "A" Then
                    If Me.FinishDate IsNot Nothing Then
                        ' A FinishDate later than today reads "Withdrawing", and a FinishDate of
                        ' today or earlier reads "Withdrawn". True is returned only when
                        ' FormattedValue has been set.
                        FormattedValue = If(Me.FinishDate > Date.Now.Date, "Withdrawing", "Withdrawn")
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Case Else
                Return False
        End Select
    End Function

    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        ' AddMode is true while the item is being added or offered, or while the parent collection
        ' is in EditDetail or AddPupil view. In that mode the fields below are fully editable, and
        ' otherwise they are read-only.
        Dim AddMode = (Me.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.AddActivity OrElse Me.DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode OrElse Me.ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail OrElse Me.ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.AddPupil)

        Select Case PropertyName
            Case "Part"
                ' Part and MemberNo are hidden when the group does not use them, whatever the
                ' mode.
                If Me.GroupID_UsePart = False Then Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                Return If(AddMode, TortenixCoreEnums.CheckVisibilityEnum.All, TortenixCoreEnums.CheckVisibilityEnum.ReadOnly)
            Case "Subject"
                Return If(AddMode, TortenixCoreEnums.CheckVisibilityEnum.All, TortenixCoreEnums.CheckVisibilityEnum.ReadOnly)
            Case "MemberNo"
                If Me.GroupID_UseMemberNo = False Then Return TortenixCoreEnums.CheckVisibilityEnum.Hidden

                Return If(AddMode, TortenixCoreEnums.CheckVisibilityEnum.All, TortenixCoreEnums.CheckVisibilityEnum.ReadOnly)
            Case "ShareContactInfo"
                ' When the group requests contact sharing, the field is read-only even in AddMode.
                Return If(Me.GroupID_RequestShareContactInfo = True, TortenixCoreEnums.CheckVisibilityEnum.ReadOnly, If(AddMode, TortenixCoreEnums.CheckVisibilityEnum.All, TortenixCoreEnums.CheckVisibilityEnum.ReadOnly))
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base handling runs before the property-specific fix-ups, so those fix-ups see its
        ' effects.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "StartDate"
                ' The academic year is derived only when the item is not in an activity, or when
                ' it is still being created.
                If Me.IsInActivity = False OrElse Me.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.CreatingState Then
                    ' Chooses the earliest academic year whose YearEnd falls on or after
                    ' StartDate, which is the year containing the start.
                    Dim LkYear = Me.AcademicYearLK.Where(Function(x) x.YearEnd >= Me.StartDate).OrderBy(Function(x) x.YearEnd).FirstOrDefault
                    If LkYear Is Nothing Then
                        Me.DisplayMessage("ValidateAsync Start Date", "You have selected an Academic Year yet to be defined")
                        ' When no defined year covers the date, the user is told and StartDate is
                        ' reset to the previous value, converted from the generic type through
                        ' CObj.
                        Me.StartDate = CObj(OldValue)
                    Else
                        Me.AcademicYear = LkYear.ID
                    End If
                End If

                ' For termly invoicing ("T"), the calculation term becomes the first term of the
                ' academic year, ordered by FromDate, whose ToDate is after StartDate. Exit Try
                ' leaves the loop at that first match. If no term matches,
                ' CalculationAcademicYearTerm keeps its old value.
                If Me.LKServiceTypeViewModel.InvoiceFrequency = "T" Then
                    Try
                        For Each item In Me.AcademicYearTermLK.Where(Function(x) x.AcademicYear = Me.AcademicYear).OrderBy(Function(x) x.FromDate)
                            If Me.StartDate < item.ToDate Then
                                Me.CalculationAcademicYearTerm = item.ID
                                Me.RaisePropertyChanged("AcademicYearTerm_AcademicYearTermLK")
                                Exit Try
                            End If
                        Next
                    Finally

                    End Try
                End If


                ' ActivityDate depends on StartDate for several statuses, so bound views are told
                ' to re-read it.
                Me.RaisePropertyChanged("ActivityDate")

            Case "VATCode"
                ' The VAT rate is copied from the selected VAT code's lookup entry.
                Me.VATRate = Me.VATCode_VATCodeLK.VATRate
        End Select
        ' Runs for every property, after the property-specific handling above.
        Me.CheckCalculationRequired(PropertyName)

        ' The null-conditional call skips the refresh when there is no process view model.
        DirectCast(Me.ProcessPupilActivityViewModel, IUpdateableViewModel)?.RefreshToolBar(True)
    End Sub

    Public Overrides Function IncludeInFilteredList() As Boolean
        ' Cancelled (C) and Z members are left out of the filtered list.
        Return (Me.Status <> "C") AndAlso (Me.Status <> "Z")
    End Function


End Class
