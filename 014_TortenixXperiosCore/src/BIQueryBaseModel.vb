' Base class giving derived data objects access to their public properties by name through
' reflection: read a value, list the names, test for a name or get its type. Each call reflects on
' the runtime type, so properties declared on subclasses are found. An unknown name gives Nothing
' rather than an error.
Imports System.Reflection

Public Class BIQueryBaseModel
    Implements IBIQueryBaseModel

    Public Function GetValue(Of T)(PropertyName As String) As T Implements IBIQueryBaseModel.GetValue
        Try
            Dim props() As PropertyInfo = Me.GetType().GetProperties()
            For Each p As PropertyInfo In props
                If p.Name = PropertyName Then
                    ' A value that cannot convert to T raises here and is rethrown wrapped below.
                    ' An unknown name falls through to Nothing, which for a value type T becomes
                    ' its default, such as 0 or False.
                    Return CType(p.GetValue(Me, Nothing), T)
                End If
            Next
            Return Nothing
        Catch ex As Exception
            ' The message carries the property name and Me.ToString(), which is the type name
            ' unless a subclass overrides it.
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString()), ex)
        End Try
    End Function

    Function GetValue(PropertyName As String) As Object Implements IBIQueryBaseModel.GetValue
        Try
            Dim props() As PropertyInfo = Me.GetType().GetProperties()
            For Each p As PropertyInfo In props
                If p.Name = PropertyName Then
                    Return p.GetValue(Me, Nothing)
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString()), ex)
        End Try
    End Function

    Function GetPropertyNames() As List(Of String) Implements IBIQueryBaseModel.GetPropertyNames
        Dim props() As PropertyInfo = Me.GetType().GetProperties()
        ' The list is rebuilt on every call, so ContainsProperty reflects again each time it is
        ' used.
        Return props.Select(Function(item) item.Name).ToList()
    End Function

    Function ContainsProperty(PropertyName As String) As Boolean Implements IBIQueryBaseModel.ContainsProperty
        Return GetPropertyNames.Contains(PropertyName)
    End Function

    Public Function DataType(PropertyName As String) As Type Implements IBIQueryBaseModel.DataType
        ' FirstOrDefault leaves Nothing when no property has that name, and the method returns
        ' Nothing in that case.
        Dim ObjectProperty = Me.GetType().GetProperties().Where(Function(x) x.Name = PropertyName).FirstOrDefault

        If ObjectProperty IsNot Nothing Then
            Return ObjectProperty.PropertyType
        End If

        Return Nothing
    End Function
End Class
