' Exposes the applicant's hire lookup as a lazily loaded object kept in step with the HireID key,
' plus a display name read from it. The getter starts a background load when the key changes and
' returns the cached value in the meantime. The setter writes the key back and flags the change.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.CoreFunctions
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Common
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    Public Property HireID_HireLK As LKHireViewModel
        Get
            If Me.HireID.HasValue Then
                If m_HireID_HireLK Is Nothing OrElse m_HireID_HireLK.ID <> Me.HireID Then
                    ' The getter does not wait for this task, so this call returns the old cached
                    ' value or Nothing.
                    Task.Run(AddressOf GetHireID_HireLKAsync)
                End If
            Else
                m_HireID_HireLK = Nothing
            End If
            Return m_HireID_HireLK
        End Get
        Set(value As LKHireViewModel)
            m_HireID_HireLK = value
            If m_HireID_HireLK IsNot Nothing Then
                ' With HireID Nothing, the inequality yields Nothing, which If treats as false, so
                ' the second test is needed.
                If Me.HireID <> m_HireID_HireLK.ID OrElse Me.HireID Is Nothing Then
                    Me.HireID = m_HireID_HireLK.ID
                    ' Attached items mark their parent collection as modified instead of
                    ' themselves.
                    If Me.Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property HireID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Dim HireID_HireLK = Me.HireID_HireLK
                ' This is Nothing while the background load has not finished.
                If HireID_HireLK Is Nothing Then
                    Return Nothing
                Else
                    Return CType(HireID_HireLK, LKPupilActivityViewModel).DisplayName
                End If
            End If
        End Get
    End Property



















































End Class
