' A server reply wrapping a single lookup-row model of the given type.
Imports System.Runtime.Serialization
Imports Tortenix.Core

<DataContract()>
Public Class ServerLKModelReplyContext(Of T As ILKRowBaseModel)
    Inherits ServerReplyContext

    <DataMember()>
    Public Property Model As T


End Class
