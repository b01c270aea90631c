Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Dictionaries

''' <summary>
''' The model that makes up a Resource Location.
''' </summary>
Public Class ResourceLocationModel
    Inherits RecordCardBaseModel

#Region "Properties"
    ''' <summary>
    ''' Unique reference to this record.
    ''' </summary>
    <DataMember()> Public Property ResourceLocation() As Guid
    ''' <summary>
    ''' Description of this Resource Location.
    ''' </summary>
    <DataMember()> Public Property ResourceLocationDsc() As String
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The location's own text is used as its description, so it is empty until
            ' ResourceLocationDsc is set.
            Return ResourceLocationDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblResourceLocation"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ResourceLocation
        End Get
    End Property

#End Region

#Region "Construction"
    ''' <summary>
    ''' Create a new Resource Location.
    ''' </summary>
    Public Sub New()
        ' Each new location gets a fresh GUID. RecordUniqueID returns it as the key for
        ' tblResourceLocation.
        ResourceLocation = System.Guid.NewGuid
        ResourceLocationDsc = ""
        Archive = False
    End Sub
#End Region

End Class
