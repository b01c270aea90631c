' IsNotNothing, which ZendevioPost_SelectByGroupViewModel calls before it reads its ItemModel.
Friend Module IsNotNothingModule

    ''' <summary>
    ''' True when Value holds an object; the opposite of IsNothing.
    ''' </summary>
    Friend Function IsNotNothing(Value As Object) As Boolean
        Return Value IsNot Nothing
    End Function

End Module
