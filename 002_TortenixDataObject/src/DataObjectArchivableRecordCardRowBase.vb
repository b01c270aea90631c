' Adds a serializable Archive flag to record-card rows; reads return the stored field, and writes
' go through the inherited SetDataValue under the name "Archive".
Imports System.Runtime.Serialization


<DataContract()> _
Public MustInherit Class DataObjectArchivableRecordCardRowBase
    Inherits DataObjectRecordCardRowBase

    Private m_Archive As Boolean = False

    <DataMember()> _
    Public Property Archive() As Boolean
        Get
            Return (m_Archive)
        End Get
        Set(ByVal Value As Boolean)
            SetDataValue("Archive", m_Archive, Value)
        End Set
    End Property
   
End Class
