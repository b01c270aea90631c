' Declares a read-only view of a resource assignment over an LKResourceAssignmentModel. Besides
' the assignment dates and identifiers, it carries joined display values for the pupil or debtor,
' the teacher, the school and the resource.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKResourceAssignmentViewModel
    Inherits ILKBaseViewModel

    Property LKResourceAssignmentModel As LKResourceAssignmentModel

    ''' <summary>
    ''' The only non-nullable date. The provided, return-due and returned dates can each be Nothing.
    ''' </summary>
    ReadOnly Property DateAssigned As DateTime
    ReadOnly Property DateProvided As DateTime?
    ReadOnly Property DateReturnDue As DateTime?
    ReadOnly Property DateReturned As DateTime?
    ''' <summary>
    ''' PupilID and HireID are both nullable, while ResourceID below is required.
    ''' </summary>
    ReadOnly Property PupilID As Guid?
    ReadOnly Property HireID As Guid?
    ReadOnly Property ResourceID As Guid
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property BlockAllCommunication As Boolean
    ReadOnly Property Individual As Boolean
    ReadOnly Property DebtorFirstName As String
    ReadOnly Property DebtorLastName As String
    ReadOnly Property DebtorContactName As String
    ReadOnly Property DebtorBlockAllCommunication As Boolean
    ReadOnly Property ResourceDsc As String
    ReadOnly Property RefID As String
    ReadOnly Property ResourceGroupDsc As String
    ReadOnly Property ResourceCategoryType As String
    ReadOnly Property TeacherFirstName As String
    ReadOnly Property TeacherLastName As String
    ReadOnly Property SchoolName As String
    ''' <summary>
    ''' IsTeacher, IsSchool and IsHire are declared as Integer, not Boolean, so consumers must test
    ''' them numerically.
    ''' </summary>
    ReadOnly Property IsTeacher As Integer
    ReadOnly Property IsSchool As Integer
    ReadOnly Property IsHire As Integer

End Interface
