' Loads lookup lists for the group view model on demand and reacts to changes of the selected
' activity tab. LoadListLookupsAsync picks one list by enum value and fetches it from the server
' through a matching proxy, but only while that list property is still Nothing. It wraps each
' returned model in its view model and then raises a property change so bindings refresh. On
' failure it shows an error and assigns nothing, so the list stays Nothing and a later call
' fetches again. ActivitySelectedTabIndex raises its own change and starts
' ActivityTabIndexChangedAsync in the background without waiting for it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Lookup List Properties"

#Region "Remission"

    ''' <summary>
    ''' Each call fills at most one list, chosen by ListLookup, and the same steps repeat for every
    ''' case: fetch once, wrap, notify.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMGroupListLookupEnum) As Task

        ' There is no Case Else, so an enum value without a case here returns at once and loads
        ' nothing.
        Select Case ListLookup
            Case VMGroupListLookupEnum.Remission
                ' The Nothing check works as a cache: once a list has been assigned, later calls
                ' for it make no server request.
                If RemissionLK Is Nothing Then

                    ' A new proxy is made for each fetch, and the awaited reply carries Success,
                    ' ErrorContext and ModelList, which decide the branch below.
                    Dim rsrc As ServerLKModelListReplyContext(Of LKRemissionModel) = Await New RemissionProxy(UseMaster, False).RemissionLookupAsync("")
                    If Not rsrc.Success Then
                        ' Something went wrong
                        DisplayErrorMessage("Error Loading Remission Lookup", rsrc.ErrorContext.ToString, True)
                    Else
                        ' The list is assigned before it is filled, so a successful reply with no
                        ' models still leaves an empty list that is not Nothing, and that list is
                        ' never fetched again.
                        RemissionLK = New List(Of LKRemissionViewModel)
                        ' Each server model becomes one view model, in the order the reply gives
                        ' them. For example, three models give a list of three view models.
                        For Each hdlr As LKRemissionModel In rsrc.ModelList
                            RemissionLK.Add(New LKRemissionViewModel With {.LKRemissionModel = hdlr})
                        Next

                        ' The notification comes only after the loop, so anything bound to
                        ' RemissionLK reads the finished list rather than a partly filled one.
                        RaisePropertyChanged("RemissionLK")

                    End If

                End If
#End Region

#Region "Bursary"

            Case VMGroupListLookupEnum.Bursary
                If BursaryLK Is Nothing Then

                    ' This follows the Remission steps with the bursary proxy and types. A failed
                    ' reply leaves BursaryLK as Nothing.
                    Dim rsrc As ServerLKModelListReplyContext(Of LKBursaryModel) = Await New BursaryProxy(UseMaster, False).BursaryLookupAsync("")
                    If Not rsrc.Success Then
                        ' Something went wrong
                        DisplayErrorMessage("Error Loading Bursary Lookup", rsrc.ErrorContext.ToString, True)
                    Else
                        BursaryLK = New List(Of LKBursaryViewModel)
                        For Each hdlr As LKBursaryModel In rsrc.ModelList
                            BursaryLK.Add(New LKBursaryViewModel With {.LKBursaryModel = hdlr})
                        Next

                        RaisePropertyChanged("BursaryLK")

                    End If

                End If
#End Region

#Region "AcademicYear"

            Case VMGroupListLookupEnum.AcademicYear
                If AcademicYearLK Is Nothing Then

                    ' The same load-once steps apply to academic years, with their own proxy and
                    ' view model wrapper.
                    Dim rsrc As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")
                    If Not rsrc.Success Then
                        ' Something went wrong
                        DisplayErrorMessage("Error Loading AcademicYear Lookup", rsrc.ErrorContext.ToString, True)
                    Else
                        AcademicYearLK = New List(Of LKAcademicYearViewModel)
                        For Each hdlr As LKAcademicYearModel In rsrc.ModelList
                            AcademicYearLK.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = hdlr})
                        Next

                        RaisePropertyChanged("AcademicYearLK")

                    End If

                End If
#End Region

#Region "AcademicYearTerm"

            Case VMGroupListLookupEnum.AcademicYearTerm
                If AcademicYearTermLK Is Nothing Then

                    ' Academic year terms load on their own, so AcademicYearLK does not have to be
                    ' loaded before this list.
                    Dim rsrc As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await New AcademicYearTermProxy(UseMaster, False).AcademicYearTermLookupAsync("")
                    If Not rsrc.Success Then
                        ' Something went wrong
                        DisplayErrorMessage("Error Loading AcademicYearTerm Lookup", rsrc.ErrorContext.ToString, True)
                    Else
                        AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                        For Each hdlr As LKAcademicYearTermModel In rsrc.ModelList
                            AcademicYearTermLK.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = hdlr})
                        Next

                        RaisePropertyChanged("AcademicYearTermLK")

                    End If

                End If
#End Region

#Region "User"

            Case VMGroupListLookupEnum.User
                If UserLK Is Nothing Then

                    ' User entries are fetched and wrapped with the same steps as the other
                    ' lookups.
                    Dim rsrc As ServerLKModelListReplyContext(Of LKUserModel) = Await New UserProxy(UseMaster, False).UserLookupAsync("")
                    If Not rsrc.Success Then
                        ' Something went wrong
                        DisplayErrorMessage("Error Loading User Lookup", rsrc.ErrorContext.ToString, True)
                    Else
                        UserLK = New List(Of LKUserViewModel)
                        For Each hdlr As LKUserModel In rsrc.ModelList
                            UserLK.Add(New LKUserViewModel With {.LKUserModel = hdlr})
                        Next

                        RaisePropertyChanged("UserLK")

                    End If

                End If
#End Region

#Region "EthnicGroup"

            Case VMGroupListLookupEnum.EthnicGroup
                If EthnicGroupLK Is Nothing Then

                    ' Ethnic groups load with the same steps. The error title names the lookup
                    ' that failed.
                    Dim rsrc As ServerLKModelListReplyContext(Of LKEthnicGroupModel) = Await New EthnicGroupProxy(UseMaster, False).EthnicGroupLookupAsync("")
                    If Not rsrc.Success Then
                        ' Something went wrong
                        DisplayErrorMessage("Error Loading EthnicGroup Lookup", rsrc.ErrorContext.ToString, True)
                    Else
                        EthnicGroupLK = New List(Of LKEthnicGroupViewModel)
                        For Each hdlr As LKEthnicGroupModel In rsrc.ModelList
                            EthnicGroupLK.Add(New LKEthnicGroupViewModel With {.LKEthnicGroupModel = hdlr})
                        Next

                        RaisePropertyChanged("EthnicGroupLK")

                    End If

                End If
#End Region

            Case VMGroupListLookupEnum.LeaveReason
                If LeaveReasonLK Is Nothing Then

                    ' Leave reasons are the last case. They load through the same fetch, wrap and
                    ' notify steps as the lists above.
                    Dim rsrc As ServerLKModelListReplyContext(Of LKLeaveReasonModel) = Await New LeaveReasonProxy(UseMaster, False).LeaveReasonLookupAsync("")
                    If Not rsrc.Success Then
                        ' Something went wrong
                        DisplayErrorMessage("Error Loading LeaveReason Lookup", rsrc.ErrorContext.ToString, True)
                    Else
                        LeaveReasonLK = New List(Of LKLeaveReasonViewModel)
                        For Each hdlr As LKLeaveReasonModel In rsrc.ModelList
                            LeaveReasonLK.Add(New LKLeaveReasonViewModel With {.LKLeaveReasonModel = hdlr})
                        Next

                        RaisePropertyChanged("LeaveReasonLK")

                    End If

                End If
        End Select

    End Function

#End Region

    ''' <summary>
    ''' The setter's change check keeps the notification and the background work from running when
    ''' the index is set to its current value.
    ''' </summary>
    Public Property ActivitySelectedTabIndex As Integer
        Get
            Return m_ActivitySelectedTabIndex
        End Get
        Set(value As Integer)
            ' Respond to Activity Tab Index Changes
            If ChangePropertyValue(Of Integer)(m_ActivitySelectedTabIndex, value, "") Then
                ' This runs only when ChangePropertyValue returns True for the new value.
                RaisePropertyChanged("ActivitySelectedTabIndex")
                ' Task.Run starts the handler on the thread pool and the setter does not await it,
                ' so the setter returns at once. Exceptions from the handler are not caught here.
                Task.Run(Function() ActivityTabIndexChangedAsync())
            End If
        End Set
    End Property


End Class
