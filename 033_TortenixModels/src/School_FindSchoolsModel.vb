Imports Newtonsoft.Json
Imports System.Runtime.Serialization

''' <summary>
''' List row for finding schools. ContactName and Town start as empty strings, not Nothing, so an
''' unfilled row reads as blank text.
''' </summary>
Public Class School_FindSchoolsModel
  Inherits Global.Tortenix.Xperios.Core.ListBaseModel


  Public Sub New()

' Each new instance gets its own non-empty SchoolID, so two rows built with the default
' constructor never share an ID.
_SchoolID = Guid.NewGuid
_ContactName = ""
_Town = ""

  End Sub

  ''' <summary>
  ''' Gets or Sets SchoolID
  ''' </summary>
  ''' <value>SchoolID</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property SchoolID As Guid
    Set(value As Guid)
  _SchoolID = value
    End Set
    Get
      Return _SchoolID
    End Get
  End Property
  Private _SchoolID As Guid

  ''' <summary>
  ''' Gets or Sets ContactName
  ''' </summary>
  ''' <value>ContactName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ContactName As String
    Set(value As String)
  _ContactName = value
    End Set
    Get
      Return _ContactName
    End Get
  End Property
  Private _ContactName As String

  ''' <summary>
  ''' Gets or Sets Town
  ''' </summary>
  ''' <value>Town</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Town As String
    Set(value As String)
  _Town = value
    End Set
    Get
      Return _Town
    End Get
  End Property
  Private _Town As String

End Class
