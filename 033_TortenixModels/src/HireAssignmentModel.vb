Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' This model represents a <c>HireAssignment</c> record from the database
''' </summary>
''' <remarks>
''' - All primary and foreign keys are implemented as <c>Guids</c>
''' </remarks>
Public Class HireAssignmentModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' The primary key - the ID of the <see cref="HireAssignmentModel"/>
    ''' </summary>
    <DataMember>
    Public Property HireAssignment As Guid

    ''' <summary>
    ''' The <c>Hire</c> linked to the <see cref="ResourceID"/>
    ''' </summary>
    <DataMember>
    Public Property HireID As Guid

    ''' <summary>
    ''' The <c>Resource</c> to be linked to the <see cref="HireID"/>
    ''' </summary>
    <DataMember>
    Public Property ResourceID As Guid

    ''' <summary>
    ''' The date provided for loan
    ''' </summary>
    <DataMember>
    Public Property DateProvided As DateTime?

    ''' <summary>
    ''' The date the loan was returned to stock
    ''' </summary>
    <DataMember>
    Public Property DateReturned As DateTime?

    ''' <summary>
    ''' The date the <see cref="ResourceID"/> is expected back in stock
    ''' </summary>
    <DataMember>
    Public Property DateReturnDue As DateTime?

    ''' <summary>
    ''' Details regarding the item being loaned or any other important info
    ''' </summary>
    <DataMember>
    Public Property Notes As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Constructor - sets defaults
    ''' </summary>
    Public Sub New()
        ' Every construction makes a new key, so when an existing record is loaded its stored
        ' key must replace this one.
        HireAssignment = Guid.NewGuid()
        ' The hire and resource links start as Guid.Empty and are not validated here.
        HireID = Guid.Empty
        ResourceID = Guid.Empty
        ' Assigning Nothing to a nullable date leaves it with no value rather than
        ' DateTime.MinValue, so an unset date can be told apart from a real one. No order
        ' between the three dates is enforced.
        DateProvided = Nothing
        DateReturned = Nothing
        DateReturnDue = Nothing
        Notes = ""
    End Sub


#End Region

End Class
