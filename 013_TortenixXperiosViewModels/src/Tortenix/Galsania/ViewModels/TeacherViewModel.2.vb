' Sends one teacher's pending local change to a TeacherProxy. Edits are sent as a full
' TeacherModel snapshot built from this view model's fields, deletions as an ID only, and
' unchanged items cause no call.
Imports Tortenix.Xperios.ViewModels
Imports System.Text.Json.Serialization
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.ViewModels.Components
Imports VelneNor.SDK.DTO
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.ViewModels.Utils

Namespace Global.Tortenix.Xperios.ViewModels
    Partial Public Class TeacherViewModel
        Implements IContactTypeViewModel, IActivityClientViewModel
        ''' <summary>
        ''' The function only reads state and awaits at most one proxy call, so callers must await
        ''' it before assuming the change was queued.
        ''' </summary>
        Public Async Function UpdateLKDataAsync(TeacherProxy As TeacherProxy) As Task
            ' The added-or-modified flag is checked before the deleted flag, so an item flagged
            ' both ways is sent as an update, never as a delete.
            If Me.ItemModel.WasAddedOrModified Then
                ' Any field added to the teacher must also be copied here, or the update will
                ' carry no value for it.
                Dim Teacher As New TeacherModel With
                    {.TeacherID = Me.TeacherID, .DateStarted = Me.DateStarted, .DateFinished = Me.DateFinished, .PayReference = Me.PayReference, .DOB = Me.DOB, .QualifiedTeacher = Me.QualifiedTeacher, .DfEENo = Me.DfEENo, .TravelBase = Me.TravelBase, .Area = Me.Area, .Faculty = Me.Faculty, .LineManager = Me.LineManager, .TeacherQualification = Me.TeacherQualification, .BioText = Me.BioText, .VisionModerator = Me.VisionModerator, .VisionAdministrator = Me.VisionAdministrator, .DBSCheck = Me.DBSCheck, .DBSCheckSubmit = Me.DBSCheckSubmit, .DBSCheckRef = Me.DBSCheckRef, .DBSFormSentToContactDate = Me.DBSFormSentToContactDate, .DBSFormReturnedFromContactDate = Me.DBSFormReturnedFromContactDate, .DBSCheckNotes = Me.DBSCheckNotes, .EWCRegistrationExpires = Me.EWCRegistrationExpires, .EWCRegistrationCategory = Me.EWCRegistrationCategory, .SafeguardingTraining = Me.SafeguardingTraining, .LastObservation = Me.LastObservation, .NINumber = Me.NINumber, .JobRole = Me.JobRole, .LastObservation1 = Me.LastObservation1, .SafeguardingNotes = Me.SafeguardingNotes, .ObservationNotes = Me.ObservationNotes, .PLIExpires = Me.PLIExpires, .PLINotes = Me.PLINotes, .EmergencyContactName = Me.EmergencyContactName, .EmergencyContactTelNo = Me.EmergencyContactTelNo, .EmergencyContactEmail = Me.EmergencyContactEmail, .Preferences = Me.Preferences, .FacultyManager = Me.FacultyManager}
                Teacher.Archive = Me.Archive
                Await TeacherProxy.UpdateTeacherToSyncAsync(True, Teacher)
            ElseIf Me.ItemModel.WasDeleted Then
                ' A deletion needs only the ID, so none of the other fields are read.
                Await TeacherProxy.DeleteTeacherToSyncAsync(True, Me.TeacherID)
            End If
        End Function
    End Class
End Namespace
