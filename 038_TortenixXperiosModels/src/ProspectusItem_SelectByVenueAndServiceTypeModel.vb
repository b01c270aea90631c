' Holds one prospectus item row as DataMember-marked public properties over ListBaseModel, with no
' behaviour of its own. The row carries hire options, a teacher, contact details and up to four
' activity rates, and callers fill and read the values directly.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ProspectusItem_SelectByVenueAndServiceTypeModel
	Inherits ListBaseModel

#Region "Properties"

       <DataMember>
       Public Property ProspectusItem As Guid = Guid.NewGuid()
       <DataMember>
       Public Property HireAvailable As Boolean = False
       <DataMember>
       Public Property RequestCurrentLevel As Boolean = False
       ''' <summary>
       ''' Both form references are nullable, so an unset form is Nothing rather than Guid.Empty.
       ''' </summary>
       <DataMember>
       Public Property AdditionalInformationForm As Guid? = Nothing
       <DataMember>
       Public Property HireInformationForm As Guid? = Nothing
       <DataMember>
       Public Property ServiceType As Guid = Guid.Empty
       <DataMember>
       Public Property TeacherID As Guid? = Nothing
       <DataMember>
       Public Property AgeFrom As Byte = 0
       <DataMember>
       Public Property AgeTo As Byte = 0
       <DataMember>
       Public Property VATCode As Guid = Guid.Empty
       <DataMember>
       Public Property FirstName As String = Nothing
       <DataMember>
       Public Property LastName As String = Nothing
       <DataMember>
       Public Property ContactName As String = ""
       <DataMember>
       Public Property Town As String = ""
       <DataMember>
       Public Property Title As String = ""
       <DataMember>
       Public Property DescriptionDetail As String = ""
       <DataMember>
       Public Property Activity As Guid = Guid.Empty
       <DataMember>
       Public Property ActivityRate1 As Guid? = Nothing
       <DataMember>
       Public Property ActivityRate2 As Guid? = Nothing
       <DataMember>
       Public Property ActivityRate3 As Guid? = Nothing
       <DataMember>
       Public Property ActivityRate4 As Guid? = Nothing
       <DataMember>
       Public Property ActivityRate1Dsc As String = Nothing
       <DataMember>
       Public Property ActivityRate2Dsc As String = Nothing
       <DataMember>
       Public Property ActivityRate3Dsc As String = Nothing
       <DataMember>
       Public Property ActivityRate4Dsc As String = Nothing

#End Region
End Class
