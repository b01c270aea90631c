''' <summary>
''' ContactID starts as a fresh random Guid from Guid.NewGuid, not Guid.Empty. An unfilled instance
''' therefore still carries a non-empty id that was never read from a stored contact.
''' </summary>
Public Class Diary_SelectTeacherByVenueModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    ''' <summary>
    ''' Get or set the attribute ContactID
    ''' </summary>
    ''' <value>Returns the ContactID element of the xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property ContactID As System.Guid = System.Guid.NewGuid

    ''' <summary>
    ''' Get or set the attribute FirstName
    ''' </summary>
    ''' <value>Returns the FirstName element of the root xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property FirstName As String = ""

    ''' <summary>
    ''' Get or set the attribute LastName
    ''' </summary>
    ''' <value>Returns the LastName element of the root xml</value>
    ''' <remarks></remarks>
    <System.Runtime.Serialization.DataMember()>
    Public Property LastName As String = ""

End Class
