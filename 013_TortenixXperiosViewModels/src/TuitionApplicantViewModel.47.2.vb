Imports Microsoft
Imports Microsoft.SqlServer
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.Models

Partial Public Class TuitionApplicantViewModel


#Region "Properties"

#Region "ProgressedFrom"
#Region "ProgressedFrom.ContactTimeEquiv"





#End Region
#Region "ProgressedFrom.BandTimeEquivType"




#End Region
#Region "ProgressedFrom.ContactTimeBand1Pupils"




#End Region
#Region "ProgressedFrom.ContactTimeBand1Duration"




#End Region
#Region "ProgressedFrom.ContactTimeBand2Duration"




#End Region

#Region "ProgressedFrom.ActivityDsc"





#End Region

#End Region



#End Region
#Region "Accessor method"

    ''' <summary>
    ''' The application this one was transferred from. Reading it never waits: a missing or stale
    ''' lookup starts GetTransferedFrom_TuitionApplicantLKAsync (.54) and returns what is cached.
    ''' </summary>
    Public Property TransferedFrom_TuitionApplicantLK() As LKTuitionApplicantViewModel
        Get
            If TransferedFrom IsNot Nothing Then
                If m_TransferedFrom_TuitionApplicantLK Is Nothing OrElse m_TransferedFrom_TuitionApplicantLK.ID <> TransferedFrom Then
                    Task.Run(Function() GetTransferedFrom_TuitionApplicantLKAsync())
                End If
            Else
                m_TransferedFrom_TuitionApplicantLK = Nothing
            End If

            Return m_TransferedFrom_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            m_TransferedFrom_TuitionApplicantLK = value
            If m_TransferedFrom_TuitionApplicantLK IsNot Nothing Then
                If TransferedFrom Is Nothing OrElse TransferedFrom <> m_TransferedFrom_TuitionApplicantLK.ID Then
                    TransferedFrom = m_TransferedFrom_TuitionApplicantLK.ID
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If

                End If
            End If
        End Set
    End Property


    Public ReadOnly Property TransferedFrom_DisplayName() As String
        Get
            ' At design time a placeholder is returned instead of triggering the lookup load
            ' in TransferedFrom_TuitionApplicantLK.
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading this starts a background load when the lookup is missing or stale,
                ' and returns Nothing until that load completes.
                Return TransferedFrom_TuitionApplicantLK?.DisplayName
            End If

        End Get
    End Property




































#End Region
End Class
