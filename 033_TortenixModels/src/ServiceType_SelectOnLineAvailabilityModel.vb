' Holds one list row that pairs a category number with its description text, both marked as data
' members so serializers can read and write them.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

Public Class ServiceType_SelectOnLineAvailabilityModel
  Inherits Global.Tortenix.Xperios.Core.ListBaseModel


  Public Sub New()

_ServiceTypeCategory = 0
' Starts as an empty string rather than Nothing, so readers of a fresh row get text.
_ServiceTypeCategoryDsc = ""

  End Sub

  ''' <summary>
  ''' Gets or Sets ServiceTypeCategory
  ''' </summary>
  ''' <value>ServiceTypeCategory</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ServiceTypeCategory As Byte
    Set(value As Byte)
  _ServiceTypeCategory = value
    End Set
    Get
      Return _ServiceTypeCategory
    End Get
  End Property
  ''' <summary>
  ''' Byte holds only 0 to 255, unlike the Integer used for this name in the request-task models.
  ''' </summary>
  Private _ServiceTypeCategory As Byte

  ''' <summary>
  ''' Gets or Sets ServiceTypeCategoryDsc
  ''' </summary>
  ''' <value>ServiceTypeCategoryDsc</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ServiceTypeCategoryDsc As String
    Set(value As String)
  _ServiceTypeCategoryDsc = value
    End Set
    Get
      Return _ServiceTypeCategoryDsc
    End Get
  End Property
  Private _ServiceTypeCategoryDsc As String

End Class
