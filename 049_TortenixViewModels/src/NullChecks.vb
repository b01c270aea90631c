Imports System.Runtime.CompilerServices

''' <summary>
''' IsNull, IsNotNull and IsNotNothing, which the record cards call on a lookup or a
''' nullable value inside a With block before they read it. As extensions they answer on a
''' reference that holds nothing.
''' </summary>
Friend Module NullChecks

    <Extension>
    Public Function IsNull(Of T)(Value As T) As Boolean
        Return Value Is Nothing
    End Function

    <Extension>
    Public Function IsNotNull(Of T)(Value As T) As Boolean
        Return Value IsNot Nothing
    End Function

    <Extension>
    Public Function IsNotNothing(Of T)(Value As T) As Boolean
        Return Value IsNot Nothing
    End Function

End Module
