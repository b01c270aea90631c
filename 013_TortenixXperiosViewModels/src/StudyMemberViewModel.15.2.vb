' Reads the Archive flag from the object returned by PupilID_PupilLK as a read-only Boolean,
' tagged for the "tblPupil" Archive column, and defaults to False.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region "Navigational Properties"














    ''' <summary>
    ''' A Boolean pass-through to PupilID_PupilLK. Design mode returns False.
    ''' </summary>
    <VSEditor("tblPupil", "Archive")>
    Public ReadOnly Property PupilID_Archive As Boolean
        Get
            Dim returnValue As Boolean

            If Bootstrapper.IsDesignMode Then
                returnValue = False
            Else
                ' When PupilID_PupilLK is Nothing, ?. yields Nothing and If() maps it to False, so
                ' a missing lookup reads as not archived instead of raising an error.
                returnValue = If(PupilID_PupilLK?.Archive, False)
            End If

            Return returnValue

        End Get
    End Property











































































#End Region


    End Class
