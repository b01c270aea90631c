''' <summary>
''' Holds one event recorded against a contact activity item as a serializable model: what happened,
''' when, from which email address, IP address and device, and which item it belongs to. Its key
''' doubles as ID and is read through ILKRowBaseModel together with Archive.
''' </summary>
Public Class LKContactActivityEventModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements Tortenix.Xperios.Core.ILKRowBaseModel

#Region "Properties"

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivityEvent As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property EventType As System.String

  ''' <summary>
  ''' DateTime is a value type, so a model built without setting this property carries
  ''' DateTime.MinValue.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property EventDateTime As System.DateTime

  <System.Runtime.Serialization.DataMember()>
  Public Property Email As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property AdditionalInfo As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property IPAddress As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property DeviceType As System.String

  ''' <summary>
  ''' It has the same name and type as the key of LKContactActivityItemModel.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivityItem As System.Guid

  Public Property Archive As System.Boolean Implements Tortenix.Xperios.Core.ILKRowBaseModel.Archive

  ''' <summary>
  ''' ID is computed on every read from ContactActivityEvent and stores no value of its own.
  ''' </summary>
  Public ReadOnly Property ID As System.Guid Implements Tortenix.Xperios.Core.ILKRowBaseModel.ID
    Get
      Return ContactActivityEvent
    End Get
  End Property

#End Region

#Region "Constructor"

  Sub New()
    MyBase.New
  End Sub

#End Region

End Class
