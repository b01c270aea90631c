' Declares a data contract type that has no members, so it serializes as empty.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoPupilProvision

End Class
