' Maps a study member's single-letter Status code, together with whether FinishDate is set, to the
' icon colour, icon name, tooltip, withdrawal permission, list filtering and status display text
' that the base view model overrides expose. Status "A" is the one code whose meaning depends on
' FinishDate: without a finish date it reads as Active, and with one it reads as Withdrawn or
' Withdrawing. The class also resolves its ServiceType ID to a lookup view model. It looks first
' at an owning service type view model, then at the parent collection's lookup list, then at its
' own list, and caches the match until the ID changes.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports Tortenix.Core.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region " Read Only Properties "



#End Region







    Public Overrides ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
        Get
            ' Codes not listed here, such as "D", fall through to Green, while "A" turns Red once
            ' a FinishDate is recorded, in line with its Withdrawn tooltip.
            Select Case Status
                Case "A"
                    Return If(FinishDate.HasValue, TortenixCoreEnums.StandardColoursEnum.Red, TortenixCoreEnums.StandardColoursEnum.Green)
                Case "C"
                    Return TortenixCoreEnums.StandardColoursEnum.Red
                Case "M"
                    Return TortenixCoreEnums.StandardColoursEnum.Amber
                Case "E"
                    Return TortenixCoreEnums.StandardColoursEnum.Blue
                Case "O"
                    Return TortenixCoreEnums.StandardColoursEnum.Amber
                Case "P"
                    Return TortenixCoreEnums.StandardColoursEnum.Blue
                Case "R"
                    Return TortenixCoreEnums.StandardColoursEnum.Red
                Case Else
                    Return TortenixCoreEnums.StandardColoursEnum.Green
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIcon As String
        Get
            ' Only "P" gets the TransferTo icon, and every other code, including unknown ones,
            ' shows TransferNone.
            If Status = "P" Then
                Return "TransferTo"
            End If
            Return "TransferNone"
        End Get
    End Property

    Public Overrides ReadOnly Property StatusIconToolTip As String
        Get
            Select Case Status
                Case "A"
                    Return If(FinishDate.HasValue, "Withdrawn", "Active")
                Case "C"
                    Return "Cancelled"
                Case "M"
                    Return "Modification Requested"
                Case "E"
                    Return "Evaluating"
                Case "R"
                    Return "Requested Cancellation"
                Case "O"
                    Return "Offer Placed"
                Case "P"
                    Return "Progressed to Next Study"
                Case Else
                    Return ""
            End Select
        End Get
    End Property



    Public Overrides Function AllowWithdrawal() As Boolean
        ' Withdrawal is offered only for these four codes and only while no FinishDate exists, so
        ' a member who already has a finish date cannot be withdrawn again.
        If Status = "A" OrElse Status = "E" OrElse Status = "D" OrElse Status = "R" Then
            Return Not FinishDate.HasValue
        End If
        Return False
    End Function


    Public Overrides Function IncludeInFilteredList() As Boolean
        ' Excludes "C" and any code not listed, and includes "D" even though "D" has no tooltip or
        ' colour case of its own.
        Return Status = "A" OrElse Status = "E" OrElse Status = "M" OrElse Status = "O" OrElse Status = "P" OrElse Status = "R" OrElse Status = "D"
    End Function

    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case propertyName
            Case "Status"
                Select Case Status
                    Case "A"
                        ' Only status "A" with a FinishDate is reformatted: a finish date of
                        ' yesterday gives "Withdrawn" and one of tomorrow gives "Withdrawing".
                        ' Every other property or status returns False and leaves FormattedValue
                        ' unchanged.
                        If FinishDate.HasValue Then
                            FormattedValue = If(FinishDate < Now, "Withdrawn", "Withdrawing")
                            Return True
                        End If
                End Select
        End Select
        Return False
    End Function

    Public Sub New()
        m_UseAs = UseAsEnum.StudyMemberEntry
    End Sub

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' The check needs an exact type match through GetType Is, so a parent that is a
            ' subclass of ServiceTypeViewModel falls through to the lookup search below.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(ServiceTypeViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                ' The cached lookup is reused only while its ID still equals ServiceType, and if
                ' no entry in the list matches, the cache stays Nothing and Nothing is returned.
                If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                    m_ServiceType_ServiceTypeLK = Nothing
                    If ParentCollection IsNot Nothing Then
                        For Each vm In ParentCollection.ServiceTypeLK
                            If vm.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = vm
                                Exit For
                            End If
                        Next
                    Else
                        For Each vm In ServiceTypeLK
                            If vm.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = vm
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return m_ServiceType_ServiceTypeLK
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            m_ServiceType_ServiceTypeLK = value
            ' Assigning Nothing clears the cache but leaves ServiceType as it was, while a lookup
            ' with a different ID updates ServiceType and sets Modified on the parent collection
            ' when attached, or on this instance otherwise.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property



End Class
