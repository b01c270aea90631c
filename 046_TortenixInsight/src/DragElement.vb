''' <summary>
''' Carries what is being dragged: a type, a name, and, depending on the constructor used, either a
''' field's data type or a special field type. A value its constructor doesn't set keeps its
''' default, which is Nothing for the field type and the enum's zero value for the special field
''' type. Only the name can change after construction. The Serializable attribute lets instances
''' pass through .NET serialization.
''' </summary>
<Serializable()>
Public Class DragElement
    Public Sub New(ByVal DragElementType As ReportTypes.DragElementTypeEnum, ByVal DragElementName As String, ByVal FieldDataType As System.Type)
        m_DragElementName = DragElementName
        m_FieldDataType = FieldDataType
        m_DragElementType = DragElementType
    End Sub

    Public Sub New(ByVal DragElementType As ReportTypes.DragElementTypeEnum, ByVal DragElementName As String)
        m_DragElementName = DragElementName
        m_DragElementType = DragElementType
    End Sub

    Public Sub New(ByVal DragElementType As ReportTypes.DragElementTypeEnum, ByVal DragElementName As String, ByVal SpecialFieldType As ReportTypes.SpecialFieldTypeEnum)
        m_DragElementType = DragElementType
        m_DragElementName = DragElementName
        m_SpecialFieldType = SpecialFieldType
    End Sub

    Private m_DragElementType As ReportTypes.DragElementTypeEnum

    Private m_DragElementName As String
    Private m_FieldDataType As Type
    Private m_ShapeName As String
    Private m_SpecialFieldType As ReportTypes.SpecialFieldTypeEnum

    Public ReadOnly Property DragElementType() As ReportTypes.DragElementTypeEnum
        Get
            Return m_DragElementType
        End Get
    End Property

    Public Property DragElementName() As String
        Get
            Return m_DragElementName
        End Get
        Set(value As String)
            m_DragElementName = value
        End Set
    End Property

    Public ReadOnly Property FieldDataType() As Type
        Get
            Return m_FieldDataType
        End Get
    End Property

    Public ReadOnly Property SpecialFieldType() As ReportTypes.SpecialFieldTypeEnum
        Get
            Return m_SpecialFieldType
        End Get
    End Property

End Class
