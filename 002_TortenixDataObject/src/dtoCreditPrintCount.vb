' A serializable row of print-count settings: an integer classification and print count, a
' transaction prefix, a from and to transaction number, and a zero-value flag. Every setter hands
' the property's name, its backing field and the new value to SetDataValue from DataObjectRowBase,
' and every getter reads the field directly, so a new value is only visible if SetDataValue writes
' it into the field.
Imports Tortenix.Manager.DataObject
<Runtime.Serialization.DataContract()>
Public Class dtoCreditPrintCount
    Inherits DataObjectRowBase
    ''' <summary>
    ''' Field initializers assign 0, "" and False directly, so a fresh instance holds these defaults
    ''' without any SetDataValue call.
    ''' </summary>
    Private m_Classifcation As Integer = 0
    Private m_PrintCount As Integer = 0
    Private m_TransPrefix As String = ""
    Private m_FromTransNo As Integer = 0
    Private m_ToTransNo As Integer = 0
    Private m_IncludeZeroValue As Boolean = False

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Classifcation() As Integer
        Get
            Return m_Classifcation
        End Get
        Set(ByVal value As Integer)
            ' The name is a string literal, so renaming the property does not change what is
            ' passed here.
            SetDataValue("Classifcation", m_Classifcation, value)
        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property PrintCount() As Integer
        Get
            Return m_PrintCount
        End Get
        Set(ByVal value As Integer)
            SetDataValue("PrintCount", m_PrintCount, value)
        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TransPrefix() As String
        Get
            Return m_TransPrefix
        End Get
        Set(ByVal value As String)
            SetDataValue("TransPrefix", m_TransPrefix, value)
        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property FromTransNo() As Integer
        Get
            Return m_FromTransNo
        End Get
        Set(ByVal value As Integer)
            SetDataValue("FromTransNo", m_FromTransNo, value)
        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property ToTransNo() As Integer
        Get
            Return m_ToTransNo
        End Get
        Set(ByVal value As Integer)
            SetDataValue("ToTransNo", m_ToTransNo, value)
        End Set
    End Property
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property IncludeZeroValue() As Boolean
        Get
            Return m_IncludeZeroValue
        End Get
        Set(ByVal value As Boolean)
            SetDataValue("IncludeZeroValue", m_IncludeZeroValue, value)
        End Set
    End Property


End Class
