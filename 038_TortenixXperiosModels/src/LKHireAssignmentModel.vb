''' <summary>
''' Holds one hire assignment as a serializable model. It joins the assignment's own dates and links
''' to display fields about the resource and about the pupil or debtor, such as names, communication
''' blocks and resource descriptions. Its key is exposed as ID through ILKRowBaseModel alongside
''' Archive.
''' </summary>
Public Class LKHireAssignmentModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements Tortenix.Xperios.Core.ILKRowBaseModel

#Region "Properties"

  <System.Runtime.Serialization.DataMember()>
  Public Property HireAssignment As System.Guid

  ''' <summary>
  ''' Each of the four dates is nullable, so any step, from assigned through to returned, can be
  ''' recorded as not yet happened.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property DateAssigned As System.Nullable(Of System.DateTime)

  <System.Runtime.Serialization.DataMember()>
  Public Property DateProvided As System.Nullable(Of System.DateTime)

  <System.Runtime.Serialization.DataMember()>
  Public Property DateReturnDue As System.Nullable(Of System.DateTime)

  <System.Runtime.Serialization.DataMember()>
  Public Property DateReturned As System.Nullable(Of System.DateTime)

  ''' <summary>
  ''' PupilID may be Nothing, while HireID and ResourceID are plain Guids that default to Guid.Empty
  ''' when unset.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property PupilID As System.Nullable(Of System.Guid)

  <System.Runtime.Serialization.DataMember()>
  Public Property HireID As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property ResourceID As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property FirstName As String

  <System.Runtime.Serialization.DataMember()>
  Public Property LastName As String

  ''' <summary>
  ''' This flag is a Nullable(Of Boolean) with three states: True, False or Nothing.
  ''' DebtorBlockAllCommunication is a plain Boolean that defaults to False.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property BlockAllCommunication As System.Nullable(Of Boolean)

  <System.Runtime.Serialization.DataMember()>
  Public Property Individual As Boolean

  <System.Runtime.Serialization.DataMember()>
  Public Property DebtorFirstName As String

  <System.Runtime.Serialization.DataMember()>
  Public Property DebtorLastName As String

  <System.Runtime.Serialization.DataMember()>
  Public Property DebtorContactName As String

  <System.Runtime.Serialization.DataMember()>
  Public Property DebtorBlockAllCommunication As Boolean

  <System.Runtime.Serialization.DataMember()>
  Public Property ResourceDsc As String

  <System.Runtime.Serialization.DataMember()>
  Public Property RefID As String

  <System.Runtime.Serialization.DataMember()>
  Public Property ResourceGroupDsc As String

  <System.Runtime.Serialization.DataMember()>
  Public Property ResourceCategoryType As String

  Public Property Archive As Boolean Implements Tortenix.Xperios.Core.ILKRowBaseModel.Archive

  ''' <summary>
  ''' This returns HireAssignment unchanged, so both always hold the same value.
  ''' </summary>
  Public ReadOnly Property ID As System.Guid Implements Tortenix.Xperios.Core.ILKRowBaseModel.ID
    Get
      Return HireAssignment
    End Get
  End Property

#End Region

#Region "Constructor"

  Sub New()
    MyBase.New
  End Sub

#End Region

End Class
