' Wraps the parent service: each method passes the base class's connection key to the service
' client and returns the result, copying sequences into new Lists. Saves follow check, send,
' accept: a record goes out only when it reports changes, and is marked clean only after the call
' returns. ValidateParent runs locally and makes no service call.
Option Explicit On

Imports Tortenix.ComTortenix
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject

Public Class Parent

    Inherits DashboardWCFClientBase(Of IParent)

    Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress

        Dim address As EndpointAddress = New EndpointAddress(DashboardCloudService.getEndpointAddress("Parent", "Education"))
        Return address

    End Function

    Public Function GetParent(Parent As System.Guid) As tblParent

        Dim retval As tblParent = Nothing
        retval = Client.GetParent(ConnectionKey, Parent)
        Return retval

    End Function

    Public Function GetParentsByPupil(Pupil As System.Guid) As System.Collections.Generic.List(Of tblContact)

        Dim retval As List(Of tblContact)
        ' Wraps the service's sequence in a new List, so callers get a List whatever collection
        ' type the proxy returns.
        retval = New List(Of tblContact)(Client.GetParentsByPupil(ConnectionKey, Pupil))
        Return retval

    End Function

    Public Function GetPupilsByParent(ParentID As System.Guid) As System.Collections.Generic.List(Of dtoContactRelatedLookup)

        Dim retval As List(Of dtoContactRelatedLookup)
        retval = New List(Of dtoContactRelatedLookup)(Client.GetPupilsByParent(ConnectionKey, ParentID))
        Return retval

    End Function

    Public Function GetRelations(ID As System.Guid) As System.Collections.Generic.List(Of dtoPupilRelation)

        Dim retval As List(Of dtoPupilRelation)
        retval = New List(Of dtoPupilRelation)(Client.GetRelations(ConnectionKey, ID))
        Return retval

    End Function

    Public Sub UpdateParent(UpdateContext As UpdateContext, tblParent As DataObject.Models.tblParent)

        ' The contact is checked too, because an edit to contact fields can leave the parent
        ' record itself unchanged; either change sends the whole parent.
        If tblParent.HasChanges OrElse tblParent.tblContact.HasChanges Then

            Client.UpdateParent(ConnectionKey, UpdateContext, tblParent)
            ' Reached only if the service call does not throw, so a failed save leaves the edits
            ' pending.
            tblParent.AcceptAllChanges()

        End If

    End Sub

    Public Sub UpdateParentList(UpdateContext As UpdateContext, listParent As List(Of DataObject.Models.tblParent))

        Dim changelist As List(Of DataObject.Models.tblParent)

        ' Only changed entries are sent: with three parents and one edited, the service gets a
        ' one-item list. The call still goes out when nothing changed, with an empty list.
        changelist = listParent.Where(Function(o) o.HasChanges).ToList()

        Client.UpdateParentList(ConnectionKey, UpdateContext, changelist)

        For Each parentObject As DataObject.Models.tblParent In changelist
            parentObject.AcceptAllChanges()
        Next

    End Sub

    ''' <summary>
    ''' Returns the first failing message, or an empty string when every check passes, so callers
    ''' test for "".
    ''' </summary>
    Public Function ValidateParent(tblParent As DataObject.Models.tblParent)

        ' Individuals need a last name and other contacts need the contact name. VB's = treats
        ' Nothing as equal to "", so a missing name fails like an empty one.
        If tblParent.tblContact.Individual Then

            If tblParent.tblContact.LastName = "" Then
                Return "Please enter at least the contacts last name"
            End If

        Else

            If tblParent.tblContact.ContactName = "" Then
                Return "Please enter the contacts name"
            End If

        End If

        ' Runs after the name checks, so a record that fails both reports only the name.
        If Not CoreFunctions.ValidHomeTelNoCheck(tblParent.tblContact.LandLine1) Then
            Return "Please enter a valid home telephone number."
        End If

        Return ""
    End Function

    Public Function ParentLookup(IncludeArchive As Boolean, CompareColumnName As String, CompareValue As Object) As List(Of dtoParentLookup)

        Return New List(Of dtoParentLookup)(Client.ParentLookup(ConnectionKey, IncludeArchive, CompareColumnName, CompareValue))

    End Function

End Class
