' Holds one group record as plain properties on top of BaseModel and exposes it through
' ILKRowBaseModel. Its ID is answered by GroupID, and its Archive is the class's own flag. No
' logic runs here, so every value is whatever the caller assigns.
Option Explicit On
Option Strict On
Option Infer Off

Imports Newtonsoft.Json
Imports Tortenix.Core

Public Class LKGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

#Region "Properties"
    Public Property GroupID As Guid

    Public Property GroupDsc As String

    Public Property FullDsc As String

    Public Property Audience As String

    Public Property MinimumRequirements As String

    Public Property Instructions As String

    ''' <summary>
    ''' Nullable Guid references such as Genre, VATCode or TeacherID can stay unset, whereas
    ''' CentreID and ServiceType are plain Guids that stay Guid.Empty when not assigned.
    ''' </summary>
    Public Property Genre As Guid?

    Public Property Chargeable As Boolean

    Public Property ActivityRate As Guid?

    Public Property EnrolmentFee As Decimal

    Public Property VATCode As Guid?

    Public Property GAEnabled As Boolean

    Public Property TeacherID As Guid?

    Public Property Department As Guid?

    Public Property LedgerCode As Guid?

    Public Property CentreID As Guid

    Public Property ServiceType As Guid

    Public Property StartDateOption As Byte

    ''' <summary>
    ''' AgeFrom and AgeTo are Byte, so each holds only 0 to 255.
    ''' </summary>
    Public Property AgeFrom As Byte

    Public Property AgeTo As Byte

    Public Property IncludeInCatalog As Boolean

    Public Property ActivitySection As Guid?

    Public Property ActivityLevel As Guid?

    Public Property InstallmentOption As String

    Public Property ImageExists As Boolean

    Public Property UsePart As Boolean

    Public Property UseMemberNo As Boolean

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#End Region

#Region "Public Properties - Interface"
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return GroupID
        End Get
    End Property
#End Region

End Class
