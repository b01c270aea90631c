' Extension methods for lists and graphs of change-tracked entities, plus a routine that turns
' Entity Framework's pending updates into SQL script lines. The list helpers start tracking,
' accept changes, or clone each item. GetChanges clones a graph, turns tracking off while it
' removes children that have no changes from their parents' collections, and then turns tracking
' back on. ToTraceString uses reflection to build the framework's internal update translator,
' collects the DbCommands it produces, and prints each one as parameter declarations, the command
' text and GO. GetSqlDbType supplies the type names for those declarations.
Imports System.Data
Imports System.Data.Common
Imports System.Data.Objects
Imports System.Data.SqlClient
Imports System.Reflection

Imports Tortenix.DataObject.Models

Public Module CustomExtensions
    ''' <summary>
    ''' Name of the assembly that ToTraceString loads with Assembly.Load; all the internal update
    ''' types are looked up in it.
    ''' </summary>
    Private ReadOnly entityAssemblyName As String = "system.data.entity"
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub StartTrackingAll(Of T As IObjectWithChangeTracker)(ByVal list As List(Of T))
        For Each item In list
            item.StartTrackingAll()
        Next
    End Sub
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub AcceptAllChanges(Of T As IObjectWithChangeTracker)(ByVal list As List(Of T))
        ' The loop runs over a ToList snapshot because deleted items are removed from the list
        ' inside it, and changing a List while enumerating it directly throws
        ' InvalidOperationException. Deleted items are dropped, and every other item accepts its
        ' changes.
        For Each item In list.ToList
            If item.ChangeTracker.State = ObjectState.Deleted Then
                list.Remove(item)
            Else
                item.AcceptAllChanges()
            End If
        Next
    End Sub
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Clone(Of T As IObjectWithChangeTracker)(ByVal list As List(Of T)) As List(Of T)
        Dim temp As New List(Of T)
        For Each item In list
            temp.Add(item.Clone())
        Next
        Return temp
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetChanges(Of T As IObjectWithChangeTracker)(ByVal entity As T) As T
        ' Pruning happens on the clone, never on the entity passed in; tracking stays off during
        ' pruning and is restarted at the end.
        Dim temp As T = CType(entity.Clone, T)
        temp.StopTrackingAll()
        Dim iterator As EntitiesChildIterator = EntitiesChildIterator.Create(temp)

        ' Each child with no changes is removed from the first parent, found inside the clone,
        ' whose RemoveEntityFromCollection returns True; Exit For stops the search after that one
        ' removal.
        For Each objChild As IObjectWithChangeTracker In iterator.Items
            If objChild.HasChanges = False Then
                ''should be search parent from the cloned object
                For Each objParent As IObjectWithChangeTracker In EntitiesParentIterator.Create(Of IObjectWithChangeTracker)(objChild).Items
                    ' SearchForEntity resolves the matching parent object within temp, and the
                    ' removal is tried only when a match is found.
                    Dim originalParent As IObjectWithChangeTracker = temp.SearchForEntity(objParent)
                    If originalParent Is Nothing = False Then
                        If originalParent.RemoveEntityFromCollection(objChild) Then
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
        temp.StartTrackingAll()
        Return temp
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetChanges(Of T As IObjectWithChangeTracker)(ByVal entityList As List(Of T)) As List(Of T)
        Dim tempList As New List(Of T)
        ' Only top-level entities with HasChanges are cloned and returned. For example, three
        ' entities with one changed give a one-item list, and a list with no changes gives an
        ' empty one.
        For Each originalEntity As T In entityList
            If originalEntity.HasChanges = True Then
                Dim clonedEntity As T = CType(originalEntity.Clone, T)
                tempList.Add(clonedEntity)
                clonedEntity.StopTrackingAll()
                Dim iterator As EntitiesChildIterator = EntitiesChildIterator.Create(clonedEntity)
                For Each objChild As IObjectWithChangeTracker In iterator.Items
                    If objChild.HasChanges = False Then
                        ''should be search parent from the cloned object
                        For Each objParent As IObjectWithChangeTracker In EntitiesParentIterator.Create(Of IObjectWithChangeTracker)(objChild).Items
                            Dim originalParent As IObjectWithChangeTracker = clonedEntity.SearchForEntity(objParent)
                            If originalParent Is Nothing = False Then
                                If originalParent.RemoveEntityFromCollection(objChild) Then
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Next
                clonedEntity.StartTrackingAll()
            End If
        Next
        Return tempList
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToTraceString(ByVal ctx As ObjectContext) As List(Of String)
        Dim asm As Assembly = Assembly.Load(entityAssemblyName)
        Dim translatorType As Type = asm.GetType("System.Data.Mapping.Update.Internal.UpdateTranslator")
        Dim functionCommandType As Type = asm.GetType("System.Data.Mapping.Update.Internal.FunctionUpdateCommand")
        Dim dynamicCommandType As Type = asm.GetType("System.Data.Mapping.Update.Internal.DynamicUpdateCommand")

        ' The argument order must match the internal constructor: state manager, metadata
        ' workspace, connection and timeout. The cast throws InvalidCastException if
        ' ctx.Connection is not an EntityConnection.
        Dim args() As Object = {ctx.ObjectStateManager, _
                                CType(ctx.Connection, EntityClient.EntityConnection).GetMetadataWorkspace, _
                                CType(ctx.Connection, EntityClient.EntityConnection), _
                                ctx.CommandTimeout}
        Dim translator As Object = _
            Activator.CreateInstance(translatorType, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, args, Nothing)

        Dim produceCommandsMethod As MethodInfo = translatorType.GetMethod("ProduceCommands", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' ProduceCommands returns the update commands for the changes currently pending in the
        ' context's state manager.
        Dim results As Object = produceCommandsMethod.Invoke(translator, Nothing)
        Dim commands As New List(Of DbCommand)

        For Each item In CType(results, IEnumerable)
            ' A function command already holds its DbCommand in a private field. A dynamic command
            ' builds one through CreateCommand, which is given the translator and an empty
            ' dictionary. Any other command kind throws NotSupportedException.
            If functionCommandType.IsInstanceOfType(item) Then
                Dim commandField As FieldInfo = functionCommandType.GetField("m_dbCommand", BindingFlags.Instance Or BindingFlags.NonPublic)
                commands.Add(CType(commandField.GetValue(item), DbCommand))
            ElseIf dynamicCommandType.IsInstanceOfType(item) Then
                Dim createCommandMethod As MethodInfo = dynamicCommandType.GetMethod("CreateCommand", BindingFlags.Instance Or BindingFlags.NonPublic)
                Dim p As Object() = New Object() {translator, New System.Collections.Generic.Dictionary(Of Integer, Object)()}
                commands.Add(CType(createCommandMethod.Invoke(item, p), DbCommand))
            Else
                Throw New NotSupportedException("Unknown UpdateCommand Kind")
            End If
        Next
        Dim l As New List(Of String)
        ' Each command adds one declare/set line per parameter, then its CommandText, then GO as a
        ' batch separator.
        For Each command As DbCommand In commands
            For Each para As DbParameter In command.Parameters
                Dim v As String = ""
                If para.Value Is DBNull.Value Then
                    v = "NULL"
                Else
                Select Case para.DbType
                    Case DbType.AnsiString, DbType.Binary, DbType.Guid, DbType.String, DbType.AnsiStringFixedLength, DbType.StringFixedLength
                        ' Byte arrays become hex literals: {1, 255} gives "01-FF" from
                        ' BitConverter, which becomes 0x01FF once the dashes are removed.
                        If TypeOf para.Value Is Byte() Then
                            v = "0x" & BitConverter.ToString(CType(para.Value, Byte())).Replace("-", "")
                        Else
                            ' Embedded single quotes are doubled, so O'Brien becomes 'O''Brien'.
                            v = String.Format("'{0}'", para.Value.ToString.Replace("'", "''"))
                        End If

                    Case DbType.Boolean
                        If CBool(para.Value) Then
                            v = "1"
                        Else
                            v = "0"
                        End If

                    Case DbType.Byte, DbType.Currency, DbType.Decimal, DbType.Double, DbType.Int16,
                         DbType.Int32, DbType.Int64, DbType.SByte, DbType.Single, DbType.UInt16,
                         DbType.UInt32, DbType.UInt64, DbType.VarNumeric
                        ' Numbers use plain ToString, which follows the current culture.
                        v = para.Value.ToString

                    Case DbType.Date, DbType.DateTime, DbType.DateTime2
                        ' The month abbreviation from the MMM format also follows the current
                        ' culture.
                        v = String.Format("'{0}'", (CDate(para.Value)).ToString("dd-MMM-yyyy HH:mm:ss.fff"))

                    Case Else
                        v = String.Format("'{0}'", para.Value.ToString)
                End Select
                End If
                Dim typeName As String = para.GetSqlDbType
                ' Only String, AnsiString and Binary get "(max)", giving for example
                ' NVarChar(max). Fixed-length and all other types are declared with no length.
                If para.DbType = DbType.String OrElse para.DbType = DbType.AnsiString OrElse para.DbType = DbType.Binary Then
                    typeName &= "(max)"
                End If
                ' Produces lines such as "declare @p0 NVarChar(max) set @p0 = 'abc'".
                l.Add(String.Format("declare {0} {1} set {0} = {2}", para.ParameterName, typeName, v))
            Next

            l.Add(command.CommandText)
            l.Add("GO")
        Next
        Return l
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSqlDbType(ByVal param As System.Data.IDataParameter) As String
        ' Assigning DbType to a SqlParameter makes it work out the matching SqlDbType, so
        ' DbType.String gives NVarChar and DbType.AnsiString gives VarChar. If the assignment or
        ' conversion throws, the DbType's own name is returned instead.
        Dim sqlParam As New SqlClient.SqlParameter
        Try
            sqlParam.DbType = param.DbType
            Return sqlParam.SqlDbType.ToString

        Catch ex As Exception
            Return param.DbType.ToString
        End Try
    End Function
End Module
