''' <summary>
''' Holds one entry for a field explorer: a kind, a display name, and one optional extra value
''' chosen by which constructor is used. Every constructor sets the kind and the name. Beyond that,
''' one adds a data type, one a special-field value and one an icon path, while the two-argument
''' form adds nothing. Only the name can be changed after construction. Whatever a constructor does
''' not set keeps its default: Nothing for the Type and the String, and the enum's zero value for
''' the special-field type.
''' </summary>
Public Class FieldExplorerItem

    Private m_FieldExplorerItemType As FieldExplorerItemTypeEnum
    Private m_FieldExplorerItemName As String
    Private m_FieldDataType As Type
    ''' <summary>
    ''' Set only by the constructor that takes a SpecialFieldTypeEnum, so items built any other way
    ''' hold the enum's zero value here.
    ''' </summary>
    Private m_SpecialFieldType As SpecialFieldTypeEnum
    ''' <summary>
    ''' Set only by the constructor whose third argument is a String, so it is Nothing for items
    ''' built any other way.
    ''' </summary>
    Private m_ShapeIconPath As String

    Public ReadOnly Property FieldExplorerItemType As FieldExplorerItemTypeEnum
      Get
        Return Me.m_FieldExplorerItemType
      End Get
    End Property

    ''' <summary>
    ''' This is the only writable property, so an item can be renamed after creation while its kind
    ''' and payload stay fixed.
    ''' </summary>
    Public Property FieldExplorerItemName As String
      Get
        Return m_FieldExplorerItemName
      End Get

      Set(ByVal value As String)
        m_FieldExplorerItemName = value
      End Set
    End Property

    Public ReadOnly Property FieldDataType As Type
      Get
        Return Me.m_FieldDataType
      End Get
    End Property

    Public ReadOnly Property SpecialFieldType As SpecialFieldTypeEnum
      Get
        Return Me.m_SpecialFieldType
      End Get
    End Property

    Public ReadOnly Property ShapeIconPath As String
      Get
        Return Me.m_ShapeIconPath
      End Get
    End Property


    ''' <summary>
    ''' SpecialFieldType and ShapeIconPath are left at their defaults for items built this way.
    ''' </summary>
    Public Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum,
                   ByVal FieldExplorerItemName As String, ByVal FieldDataType As Type)
      m_FieldExplorerItemName = FieldExplorerItemName
      m_FieldDataType = FieldDataType
      m_FieldExplorerItemType = FieldExplorerItemType

    End Sub


    Public Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum, ByVal FieldExplorerItemName As String)
      Me.m_FieldExplorerItemName = FieldExplorerItemName
      Me.m_FieldExplorerItemType = FieldExplorerItemType
    End Sub

    Public Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum, ByVal FieldExplorerItemName As String, ByVal SpecialFieldType As SpecialFieldTypeEnum)
      Me.m_FieldExplorerItemType = FieldExplorerItemType
      Me.m_FieldExplorerItemName = FieldExplorerItemName
      Me.m_SpecialFieldType = SpecialFieldType

    End Sub


    Public Sub New(ByVal FieldExplorerItemType As FieldExplorerItemTypeEnum, ByVal FieldExplorerItemName As String, ByVal ShapeIconPath As String)
      Me.m_FieldExplorerItemType = FieldExplorerItemType
      Me.m_FieldExplorerItemName = FieldExplorerItemName
      Me.m_ShapeIconPath = ShapeIconPath

    End Sub


  End Class
