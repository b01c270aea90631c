' Carries a SQL command in serializable form: its text, timeout, parameter list and whether it
' names a stored procedure.
Imports Tortenix.Xperios.Core

<Runtime.Serialization.DataContract>
Public Class SQLCommandModel
    Inherits BaseModel

    Public Sub New()

    End Sub


    <Runtime.Serialization.DataMember>
    Public Property Commandtext As String

    <Runtime.Serialization.DataMember>
    Public Property CommandTimeout As Integer
    ''' <summary>
    ''' New commands default to the procedure form unless this is set to False.
    ''' </summary>
    <Runtime.Serialization.DataMember>
    Public Property isProceedure As Boolean = True

    <Runtime.Serialization.DataMember>
    Public Property SQLParameterModels As List(Of SQLParameterModel)

End Class
