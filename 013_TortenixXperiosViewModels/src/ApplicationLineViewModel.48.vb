' Loads on demand the lookup view models for an application line's pupil and its transfer-source
' applicant. Each is fetched through its proxy only when the cached lookup is missing or its ID
' differs from the current key. On success the cache is replaced, change notifications go out for
' the lookup and its display name, and LookupPopulated is called. On failure an error is shown.
Option Explicit On
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.OpenAI

Partial Public Class ApplicationLineViewModel

#Region "Lookup Populator"

    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' The cached lookup is reused only while its ID matches the current key, so changing
        ' PupilID makes the next call refetch.
        If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
            Dim prxy = New PupilProxy(UseMaster, False)
            Dim resp = Await prxy.PupilLookupItemAsync(PupilID.Value)

            If Not resp.Success Then
                DisplayErrorMessage("Lookup Pupil", resp.ErrorContext, Nothing)
                Return
            End If
            m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = resp.Model}
            RaisePropertyChanged("PupilID_PupilLK")
            RaisePropertyChanged("PupilID_DisplayName")
            LookupPopulated("PupilID_PupilLK")
        End If
    End Function

#End Region

#Region "Lookup Populator"

    Public Async Function EnsureTransferedFrom_TuitionApplicantLKLoadedAsync() As Task
        If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom Then
            Dim prxy = New TuitionApplicantProxy(UseMaster, False)
            Dim resp = Await prxy.TuitionApplicantLookupItemAsync(TransferedFrom.Value)

            ' On failure the previous lookup stays cached and no notifications are raised.
            If Not resp.Success Then
                DisplayErrorMessage("Lookup TuitionApplicant", resp.ErrorContext, Nothing)
                Return
            End If
            m_TransferedFrom_TuitionApplicantLK = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = resp.Model}
            RaisePropertyChanged("TransferedFrom_TuitionApplicantLK")
            RaisePropertyChanged("TransferedFrom_DisplayName")
            LookupPopulated("TransferedFrom_TuitionApplicantLK")
        End If
    End Function

#End Region

End Class
