' Exposes a group as read-only columns over a settable LKGroupModel, which is the only writable
' member. Links to other records are Guids: ServiceType and CentreID are required, and the others
' are optional Guid? values.
Imports Tortenix.Xperios.Models
Imports System.Text.Json.Serialization

''' <summary>
''' Interface for the LKGroup VIew Model
''' </summary>
Public Interface ILKGroupViewModel
    Inherits ILKBaseViewModel

    Property LKGroupModel As LKGroupModel

    ' Properties
    ReadOnly Property GroupDsc As String

    ReadOnly Property ServiceType As Guid

    ReadOnly Property CentreID As Guid

    ReadOnly Property Genre As Guid?

    ReadOnly Property UsePart As Boolean

    ReadOnly Property UseMemberNo As Boolean

    ReadOnly Property ActivityRate As Guid?

    ReadOnly Property VATCode As Guid?

    ReadOnly Property GAEnabled As Boolean

    ReadOnly Property TeacherID As Guid?

    ReadOnly Property Department As Guid?

    ReadOnly Property LedgerCode As Guid?

    ReadOnly Property ActivitySection As Guid?

    ReadOnly Property ActivityLevel As Guid?

    ''' <summary>
    ''' AgeFrom and AgeTo are Byte, so each lies in 0 to 255, and the interface does not require
    ''' AgeFrom to be at most AgeTo.
    ''' </summary>
    ReadOnly Property AgeFrom As Byte

    ReadOnly Property AgeTo As Byte

    ReadOnly Property FullDsc As String

    ReadOnly Property Audience As String

    ReadOnly Property MinimumRequirements As String

    ReadOnly Property Instructions As String

    ReadOnly Property ReportDiscipline As Guid?

    ReadOnly Property Tags As String

    ReadOnly Property EvidenceRequired As Integer

    ReadOnly Property EvidenceDsc As String

    ReadOnly Property RequestExperience As Boolean

    ReadOnly Property RequestReason As Boolean

    ReadOnly Property RequestShareContactInfo As Boolean

    ReadOnly Property UsePartLevel As Boolean

    ReadOnly Property AdditionalInformationForm As Guid?

    ''' <summary>
    ''' Capacity is an Integer count, while OverCapacityOption is a Byte code limited to 0 to 255.
    ''' </summary>
    ReadOnly Property Capacity As Integer

    ReadOnly Property OverCapacityOption As Byte

    ' Extended Properties
    ReadOnly Property ServiceTypeDsc As String
    ''' <summary>
    ''' ServiceTypeDsc and InvoiceFrequency are also exposed, under the same names, by
    ''' ILKGroupMemberViewModel.
    ''' </summary>
    ReadOnly Property InvoiceFrequency As String
End Interface
