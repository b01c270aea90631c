Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' This model represents a <c>GroupSubject</c> record from the database
''' </summary>
''' <remarks>
''' - All primary and foreign keys are implemented as <c>Guids</c>
''' </remarks>
Public Class GroupSubjectModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' The primary key - the ID of the <see cref="GroupSubjectModel"/>
    ''' </summary>
    <DataMember>
    Public Property GroupSubject As Guid

    ''' <summary>
    ''' the <c>Group</c> assigned to perform the work
    ''' </summary>
    <DataMember>
    Public Property GroupID As Guid

    ''' <summary>
    ''' the <c>Subject</c> for which the <c>Group</c> is responsible for
    ''' </summary>
    <DataMember>
    Public Property Subject As Guid

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Constructor - sets defaults
    ''' </summary>
    Public Sub New()
        ' A fresh key is made on every construction, so an instance filled from an existing
        ' record must have the stored key written over this one.
        GroupSubject = Guid.NewGuid()
        ' Both links stay Guid.Empty until the caller assigns them; nothing here checks that
        ' they were set.
        GroupID = Guid.Empty
        Subject = Guid.Empty
    End Sub


#End Region

End Class
