' Resolves a display name for the diary entry's owner into m_OwnerName and announces it through
' the OwnerName property. EnsureOwnerName_Type picks a lookup proxy by DiaryEntryType and uses the
' looked-up record's first and last names. When that record has a PupilID, it uses the linked
' pupil's contact name instead. EnsureOwnerName_Day treats Owner directly as a contact key. Both
' read the shared Owner value and write the shared m_OwnerName field.
Imports Azure.Storage.Blobs.Models
Imports Tortenix.Xperios.Client.My.Resources
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.System.Net.Http
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Partial Public Class DiaryViewModel

    Private Async Function EnsureOwnerName_Type() As Task
        ' Each code sends the same Owner key to a different lookup service, and the three branches
        ' differ only in proxy and model type.
        Select Case DiaryEntryType
            Case "S"
                Using proxy As New TuitionApplicantProxy
                    Dim itm = Await proxy.TuitionApplicantLookupItemAsync(Owner)
                    Dim tapm As LKTuitionApplicantModel
                    If itm.Success Then
                        tapm = itm.Model
                    Else
                        ' After a failed lookup the name becomes Unknown, and the function returns
                        ' before the OwnerName notification at the end.
                        m_OwnerName = "Unknown"
                        Exit Function
                    End If
                    ' A linked pupil takes precedence over the applicant's own name. If that
                    ' contact lookup fails, m_OwnerName keeps its previous value, but the
                    ' notification below still fires.
                    If tapm.PupilID IsNot Nothing Then
                        Using proxy2 As New ContactProxy
                            Dim itm2 = Await proxy2.ContactLookupItemAsync(tapm.PupilID.Value)
                            If itm2.Success Then
                                m_OwnerName = itm2.Model.FirstName.CombineWithSpace(itm2.Model.LastName)
                            End If
                        End Using
                    Else
                        m_OwnerName = tapm.FirstName.CombineWithSpace(tapm.LastName)
                    End If
                End Using
            Case "G"
                Using proxy As New GroupMemberProxy
                    Dim itm = Await proxy.GroupMemberLookupItemAsync(Owner)
                    Dim lktlam As LKGroupMemberModel
                    If itm.Success Then
                        lktlam = itm.Model
                    Else
                        ' As in the S branch, a failed lookup returns early without raising
                        ' OwnerName.
                        m_OwnerName = "Unknown"
                        Exit Function
                    End If
                    If lktlam.PupilID IsNot Nothing Then
                        Using proxy2 As New ContactProxy
                            Dim itm2 = Await proxy2.ContactLookupItemAsync(lktlam.PupilID.Value)
                            If itm2.Success Then
                                m_OwnerName = itm2.Model.FirstName.CombineWithSpace(itm2.Model.LastName)
                            End If
                        End Using
                    Else
                        m_OwnerName = lktlam.FirstName.CombineWithSpace(lktlam.LastName)
                    End If
                End Using
            Case "E"
                Using proxy As New EventDelegateProxy
                    Dim itm = Await proxy.EventDelegateLookupItemAsync(Owner)
                    Dim lkdzm As LKEventDelegateModel
                    If itm.Success Then
                        lkdzm = itm.Model
                    Else
                        m_OwnerName = "Unknown"
                        Exit Function
                    End If
                    If lkdzm.PupilID IsNot Nothing Then
                        Using proxy2 As New ContactProxy
                            Dim itm2 = Await proxy2.ContactLookupItemAsync(lkdzm.PupilID.Value)
                            If itm2.Success Then
                                m_OwnerName = itm2.Model.FirstName.CombineWithSpace(itm2.Model.LastName)
                            End If
                        End Using
                    Else
                        m_OwnerName = lkdzm.FirstName.CombineWithSpace(lkdzm.LastName)
                    End If
                End Using

            ' Any unrecognised code yields Unknown without any lookup.
            Case Else
                m_OwnerName = "Unknown"
        End Select
        RaisePropertyChanged("OwnerName")

    End Function

    ''' <summary>
    ''' Unlike the typed version, this uses the contact's ContactName. It raises OwnerName only when
    ''' the lookup succeeds, and otherwise leaves m_OwnerName untouched.
    ''' </summary>
    Private Async Function EnsureOwnerName_Day() As Task
        Using proxy2 As New ContactProxy
            Dim itm2 = Await proxy2.ContactLookupItemAsync(Owner)
            If itm2.Success Then
                m_OwnerName = itm2.Model.ContactName
                RaisePropertyChanged("OwnerName")
            End If
        End Using

    End Function

End Class
