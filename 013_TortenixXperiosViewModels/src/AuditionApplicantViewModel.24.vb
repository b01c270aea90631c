' Maps an audition applicant's one-letter Status code to the date, icon, colour and tooltip shown
' for it, and decides from that code whether the record can be withdrawn and whether it appears in
' the filtered list. When a linked LKAuditionApplicantViewModel exists, the activity date follows
' that linked record's status rather than this record's own. Changing tab starts background loads
' of that tab's data and then refreshes the parent toolbar. The service type lookup is taken from
' a ServiceTypeViewModel parent when there is one; otherwise it is found by ID in a lookup list
' and cached.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region " Properties "


#End Region

#Region " PupilActivity Overrides "




    Public Overrides ReadOnly Property ActivityDate As Date
        Get
            Try

                ' With no linked record, the applicant's own ApplicationDateTime is used whatever
                ' its Status.
                If LKAuditionApplicantViewModel IsNot Nothing Then
                    Select Case LKAuditionApplicantViewModel.Status
                        Case "A", "G", "S"
                            Return LKAuditionApplicantViewModel.ApplicationDateTime
                        Case "C"
                            ' If the matching nullable date is empty, .Value throws
                            ' InvalidOperationException and the Catch below returns
                            ' ApplicationDateTime instead, so every path yields a date.
                            Return LKAuditionApplicantViewModel.FinishDate.Value
                        Case "R"
                            Return LKAuditionApplicantViewModel.LeaveRequestDate.Value
                        Case "I"
                            Return LKAuditionApplicantViewModel.ApplicationDateTime
                        Case "M"
                            Return LKAuditionApplicantViewModel.ChangeRequestDate.Value
                        Case Else
                            Return LKAuditionApplicantViewModel.ApplicationDateTime
                    End Select
                Else
                    Return ApplicationDateTime
                End If

            Catch ex As Exception

                Return ApplicationDateTime
            End Try
        End Get
    End Property





    Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            Select Case Status
                Case "A"
                    ' An active record that has a FinishDate is shown as withdrawn: black, like a
                    ' cancelled one, with the tooltip "Withdrawn".
                    If FinishDate.HasValue Then
                        Return TortenixCoreEnums.StandardColoursEnum.Black_128
                    Else
                        Return TortenixCoreEnums.StandardColoursEnum.Green_Dark
                    End If
                Case "C"
                    Return TortenixCoreEnums.StandardColoursEnum.Black_128
                Case "M"
                    Return TortenixCoreEnums.StandardColoursEnum.Red_128
                Case "I"
                    Return TortenixCoreEnums.StandardColoursEnum.Red_Dark
                Case "R"
                    Return TortenixCoreEnums.StandardColoursEnum.Red_128
                Case "G"
                    Return TortenixCoreEnums.StandardColoursEnum.Yellow_Dark
                Case "S"
                    Return TortenixCoreEnums.StandardColoursEnum.Yellow_Dark
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.Green_Dark
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIcon As String
        Get
            ' Only the two transferred statuses, group and study, get the TransferTo icon.
            If Status = "G" OrElse Status = "S" Then
                Return "TransferTo"
            Else
                Return "TransferNone"
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconToolTip As String
        Get
            Select Case Status
                Case "A"
                    If FinishDate.HasValue Then
                        Return "Withdrawn"
                    Else
                        Return "Active"
                    End If
                Case "C"
                    Return "Cancelled"
                Case "M"
                    Return "Modification Requested"
                Case "I"
                    Return "Invited"
                Case "R"
                    Return "Requested Cancellation"
                Case "G"
                    Return "Transfered to Group"
                Case "S"
                    Return "Transfered to Study"
                Case Else
                    ' An unrecognised code gets an empty tooltip, while StatusIconColor gives it
                    ' the Active colour, Green_Dark.
                    Return ""
            End Select
        End Get
    End Property

#End Region

    Public Overrides Function AllowWithdrawal() As Boolean
        ' Decided on Status alone, so an "A" record already shown as withdrawn because it has a
        ' FinishDate still returns True.
        Return Status = "A" OrElse Status = "R"
    End Function

#Region " TabControl "

    ''' <summary>
    ''' The loaders for tabs 1 to 3 run on the thread pool and are not awaited, so this method
    ''' returns before their data arrives. Other tab indices load nothing, but the toolbar is
    ''' refreshed for every index.
    ''' </summary>
    Public Overrides Sub TabIndexChanged(NewTabIndex As Integer)
        Select Case NewTabIndex
            Case 1
                Task.Run(AddressOf LoadFirstTabAsync)
            Case 2
                Task.Run(AddressOf LoadSecondTabAsync)
            Case 3
                Task.Run(AddressOf LoadThirdTabAsync)
                Exit Select
            Case 6
                ' The activity journal loads only once, while Contact_ActivityJournalLoaded is
                ' still False.
                If Contact_ActivityJournalLoaded = False Then
                    RaisePropertyChanged("Contact_ActivityJournalViewModelCollection")
                    Task.Run(AddressOf LoadActivityJournalAsync)
                End If
                Exit Select
        End Select
        ParentUpdateableViewModel.RefreshToolBar(True)
    End Sub



    Public Overrides Function IncludeInFilteredList() As Boolean
        ' Cancelled ("C"), modification requested ("M") and unrecognised codes are left out of the
        ' filtered list.
        Return (Status = "A" OrElse Status = "A" OrElse Status = "R" OrElse Status = "S" OrElse Status = "G" OrElse Status = "I")
    End Function

#End Region

#Region " Modified Logic "


#End Region

#Region "Specific Getters/Setters"

    ''' <summary>
    ''' Resolution order: first a parent that is exactly a ServiceTypeViewModel; then the parent
    ''' collection's ServiceTypeLK list; then this object's own ServiceTypeLK list.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' GetType Is requires an exact type match, so a parent derived from
            ' ServiceTypeViewModel takes the list lookup path instead.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                ' The Parent View Model must know the ServiceType
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            Else
                If ParentCollection IsNot Nothing Then
                    ' Without a lookup list nothing can be resolved, so Nothing is returned before
                    ' the cache is checked.
                    If ParentCollection.ServiceTypeLK Is Nothing Then Return Nothing
                Else
                    If ServiceTypeLK Is Nothing Then Return Nothing
                End If
            End If
            ' The cache is reused while its ID equals ServiceType. For example, if ServiceType
            ' changes from 3 to 5, the cache is cleared and the list is scanned for ID 5; if no
            ' entry has that ID, the result is Nothing.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                m_ServiceType_ServiceTypeLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each LKFld As LKServiceTypeViewModel In ParentCollection.ServiceTypeLK
                        If LKFld.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = LKFld
                            Exit For
                        End If
                    Next
                Else
                    For Each LKFld As LKServiceTypeViewModel In ServiceTypeLK
                        If LKFld.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = LKFld
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            m_ServiceType_ServiceTypeLK = value
            ' Assigning Nothing only clears the cache and leaves ServiceType unchanged. Assigning
            ' an entry whose ID already equals ServiceType does not mark anything modified.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' When attached, the modification is flagged on the parent collection instead of
                ' on this view model.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds the last resolved or assigned lookup entry, and is checked against ServiceType on
    ''' every get.
    ''' </summary>
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel


#End Region

End Class
