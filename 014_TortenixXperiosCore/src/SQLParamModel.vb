' Typed SQL parameter value. Each typed constructor stores its argument in the matching property
' and sets SQLDataType to the SqlDbType for it. A reader picks the value by that type. The
' parameterless constructor leaves every property at its default.
Imports System.Runtime.Serialization

Public Class SQLParamModel

    Public Sub New()

    End Sub


    Public Sub New(value As Boolean)
        BooleanValue = value
        SQLDataType = SqlDbType.Bit
    End Sub


    Public Sub New(value As Integer)
        IntegerValue = value
        SQLDataType = SqlDbType.Int
    End Sub


    Public Sub New(value As String)
        StringValue = value
        SQLDataType = SqlDbType.NVarChar
    End Sub


    Public Sub New(value As Guid)
        GuidValue = value
        SQLDataType = SqlDbType.UniqueIdentifier
    End Sub


    ''' <summary>
    ''' SqlDbType.Date carries no time of day, so any time part of the value can be lost wherever
    ''' the parameter is applied.
    ''' </summary>
    Public Sub New(value As Date)
        DateValue = value
        SQLDataType = SqlDbType.Date
    End Sub


    <DataMember>
    Public Property SQLDataType As SqlDbType

    <DataMember>
    Public Property BooleanValue As Boolean

    <DataMember>
    Public Property StringValue As String

    <DataMember>
    Public Property IntegerValue As Integer

    <DataMember>
    Public Property GuidValue As Guid

    <DataMember>
    Public Property DateValue As Date

End Class
