' Describes a study member row, adding study-specific fields to those inherited from
' LKPupilActivityModel and implementing ILKRowBaseModel itself. Its ID is read from StudyMember,
' not from any inherited key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKStudyMemberModel
    Inherits LKPupilActivityModel
    Implements ILKRowBaseModel

#Region "Constructors"

#End Region

    <DataMember()> Public Property StudyMember As Guid
    <DataMember()> Public Property AuditionApplicant As Guid?
    <DataMember()> Public Property Notes As String
    ''' <summary>
    ''' Nullable, so a member with no accept date carries Nothing rather than a default date.
    ''' </summary>
    <DataMember()> Public Property AcceptDate As Date?
    <DataMember()> Public Property OfferInfo As String
    <DataMember()> Public Property PreviousStudyMember As Guid?
    <DataMember()> Public Property StudyDsc As String
    <DataMember()> Public Property AcademicYear As Guid
    <DataMember()> Public Property ServiceTypeDsc As String
    ''' <summary>
    ''' Held as a Byte, so only values from 0 to 255 fit.
    ''' </summary>
    <DataMember()> Public Property ServiceTypeCategory As Byte


#Region "ILKRowBaseModel Implementation"
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return StudyMember
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region


End Class
