''' <summary>
''' Holds one recipient row of a contact activity as a serializable model. It links an activity Guid
''' and a contact Guid to the address used, the substitution values, the carbon copy flags and an
''' optional link. Its key is exposed as ID through ILKRowBaseModel beside Archive.
''' </summary>
Public Class LKContactActivityItemModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements Tortenix.Xperios.Core.ILKRowBaseModel

#Region "Properties"

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivityItem As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivity As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactID As System.Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property ToAddress As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property SubstitutionValues As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property Annotation As System.String

  ''' <summary>
  ''' LinkType is a plain Int32, while LinkID is nullable, so a row can carry a link type with no
  ''' linked Guid.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property LinkType As System.Int32

  <System.Runtime.Serialization.DataMember()>
  Public Property LinkID As System.Nullable(Of System.Guid)

  ''' <summary>
  ''' Both copy flags are plain Booleans that default to False, so an unset row counts as neither a
  ''' carbon copy nor a blind carbon copy.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property CCopy As System.Boolean

  <System.Runtime.Serialization.DataMember()>
  Public Property BCCopy As System.Boolean

  ''' <summary>
  ''' ViewedDate is Nothing until a value is assigned, while DateStamp is never empty and defaults
  ''' to DateTime.MinValue.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property ViewedDate As System.Nullable(Of System.DateTime)

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactName As System.String

  <System.Runtime.Serialization.DataMember()>
  Public Property DateStamp As System.DateTime

  <System.Runtime.Serialization.DataMember()>
  Public Property EmailTemplateType As Integer

  Public Property Archive As System.Boolean Implements Tortenix.Xperios.Core.ILKRowBaseModel.Archive

  ''' <summary>
  ''' ID reads straight from ContactActivityItem, so the two can never disagree.
  ''' </summary>
  Public ReadOnly Property ID As System.Guid Implements Tortenix.Xperios.Core.ILKRowBaseModel.ID
    Get
      Return ContactActivityItem
    End Get
  End Property

#End Region

#Region "Constructor"

  Sub New()
    MyBase.New
  End Sub

#End Region

End Class
