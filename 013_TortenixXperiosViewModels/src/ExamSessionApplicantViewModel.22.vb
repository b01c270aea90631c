Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

#Region "User Fields"

#Region "Pupil Fields"

#Region "Contact 1"


#End Region

#End Region

#Region "Contact 2"




#End Region

#End Region

#Region "System Fields"

#Region "Contact"




#End Region

#Region "Contact"




#End Region

#Region "Contact"





#End Region

#Region "Contact"




#End Region

#Region "Contact"




#End Region

#Region "Address"


































    ''' <summary>
    ''' Archive comes from tblPupil, unlike the tblContact fields around it, and follows the same
    ''' design-mode and no-pupil rules as the other Boolean fields.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If PupilID_PupilLK Is Nothing Then
                Return False
            Else
                ' A missing pupil reads as not archived.
                Return PupilID_PupilLK.Archive
            End If
        End Get
    End Property


#End Region

#End Region

End Class
