' Describes one assembly in an update (its name, version string, whether it is required and its
' length), with setters routed through SetDataValue from DataObjectRowBase.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoTortenixUpdateItem
    Inherits DataObjectRowBase

    Private m_AssemblyName As String

    ''' <summary>
    ''' This is kept as a String, so no version parsing or ordering happens here, and comparing
    ''' versions as text would put "10.0" before "9.0".
    ''' </summary>
    Private m_AssemblyVersion As String

    Private m_Required As Boolean

    ''' <summary>
    ''' Long allows lengths above the Integer limit of roughly 2.1 billion.
    ''' </summary>
    Private m_Length As Long

    <DataMember()> Public Property AssemblyName() As String
        Get
            Return m_AssemblyName
        End Get
        Set(Value As String)
            Me.SetDataValue("AssemblyName", m_AssemblyName, Value)
        End Set
    End Property

    <DataMember()> Public Property AssemblyVersion() As String
        Get
            Return m_AssemblyVersion
        End Get
        Set(Value As String)
            Me.SetDataValue("AssemblyVersion", m_AssemblyVersion, Value)
        End Set
    End Property

    <DataMember()> Public Property Required() As Boolean
        Get
            Return m_Required
        End Get
        Set(Value As Boolean)
            Me.SetDataValue("Required", m_Required, Value)
        End Set
    End Property

    <DataMember()> Public Property Length() As Long
        Get
            Return m_Length
        End Get
        Set(Value As Long)
            Me.SetDataValue("Length", m_Length, Value)
        End Set
    End Property

End Class
