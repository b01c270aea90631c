' Empty BaseModel subclass that carries the IListBaseModel marker.
Imports System.Runtime.Serialization

<DataContract()> Public Class ListBaseModel
    Inherits BaseModel
    Implements IListBaseModel

End Class
