' Tracks the state of one data row: whether it sits in a collection (Attached/Detached) and
' whether it is Added, Modified, Unchanged or Deleted. Derived property setters are expected to go
' through SetDataValue, which raises a cancellable BeforePropertyChanged, stores the value,
' promotes Unchanged rows to Modified and raises PropertyChanged. Delete raises RowDeleted, which
' an owning collection handles by removing the row. Reflection helpers copy, read and write
' properties by name, and BuildComparer compiles a filter class at run time. The serialization
' callbacks hand each nested collection property its own serialize and deserialize steps, and
' suspend change tracking until deserialization finishes.
Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ServiceModel.Channels
Imports Microsoft.VisualBasic
''' <summary>
'''  Base class for a data object row
''' </summary>
<DataContract()>
Public MustInherit Class DataObjectRowBase
    Implements IComparable

    ''' <summary>
    ''' Event that fires before a change is made
    ''' </summary>
    Delegate Sub BeforePropertyChangedEventHandler(ByVal Sender As Object, ByVal e As DataObjectRowBeforePropertyChangedEventArgs)
    ''' <summary>
    ''' Raised by SetDataValue before a value is stored; a handler that sets Cancel on the arguments
    ''' stops the change.
    ''' </summary>
    Public Event BeforePropertyChanged As BeforePropertyChangedEventHandler

    Delegate Sub PropertyChangedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    Public Event PropertyChanged As PropertyChangedEventHandler

    Delegate Sub RowDeletedEventHandler(ByVal sender As Object)
    Public Event RowDeleted As RowDeletedEventHandler

    ''' <summary>
    ''' True only between OnDeserializing and OnDeserialized; while set, SetDataValue stores values
    ''' without raising events or changing RowState, so rows keep the state they were serialized
    ''' with.
    ''' </summary>
    Private isDeserialising As Boolean = False

    ''' <summary>
    '''  State of the row in relation to the collection it is inside
    ''' </summary>
    Public Enum enumRowCollectionState
        Attached
        Detached
    End Enum

    ''' <summary>
    ''' New rows start Detached; the collection's Add throws for a row that is already Attached and
    ''' sets Attached once it is stored.
    ''' </summary>
    Private m_RowCollectionState As enumRowCollectionState = enumRowCollectionState.Detached

    ''' <summary>
    '''  Row state (changed, unchanged, added or deleted)
    ''' </summary>
    Public Enum enumRowState
        Unchanged
        Modified
        Added
        Deleted
    End Enum


    ''' <summary>
    ''' New rows start as Added, and the original state matches so a restored row returns to Added.
    ''' </summary>
    Private m_RowState As enumRowState = enumRowState.Added
    Private m_OriginalRowState As enumRowState = enumRowState.Added

    <DataMember>
    Public Property RowCollectionState As enumRowCollectionState
        Get
            Return m_RowCollectionState
        End Get
        Set(value As enumRowCollectionState)
            m_RowCollectionState = value
        End Set
    End Property

    <DataMember>
    Public Property RowState As enumRowState
        Get
            Return m_RowState
        End Get
        Set(ByVal value As enumRowState)
            ' RowDeleted is raised before m_RowState changes, so a collection handling it still
            ' sees the previous state. Any other value is also copied to OriginalRowState, which
            ' therefore keeps the last non-deleted state; for example, an Unchanged row that is
            ' deleted keeps OriginalRowState Unchanged for Restore.
            If value = enumRowState.Deleted Then
                RaiseEvent RowDeleted(Me)
            Else
                m_OriginalRowState = value
            End If

            m_RowState = value
        End Set
    End Property

    <DataMember>
    Public Property OriginalRowState As enumRowState
        Get
            Return m_OriginalRowState
        End Get
        Set(value As enumRowState)
            m_OriginalRowState = value
        End Set
    End Property


    Sub New()
        ' Going through the property also sets OriginalRowState to Added; no event is raised
        ' because the value is not Deleted.
        RowState = enumRowState.Added
    End Sub


    ''' <summary>
    '''  Method that provides the ability to copy from one data object to another
    ''' </summary>
    ''' <param name="CopyRow">Row to copy the property values from</param>
    Public Sub CopyFrom(Of T)(ByVal CopyRow As T)
        ' Properties come from the runtime type of the source and are written to Me, so Me must be
        ' that type or derive from it. Every public instance property is copied, including
        ' RowState and RowCollectionState; copying a Deleted state raises RowDeleted on Me.
        Dim MyType As Type = CopyRow.GetType

        For Each pi As PropertyInfo In MyType.GetProperties(BindingFlags.Instance Or BindingFlags.Public)
            pi.SetValue(Me, pi.GetValue(CopyRow, Nothing), Nothing)
        Next
    End Sub


    ''' <summary>
    '''  Accepts the changes to an data object
    ''' </summary>
    Public Sub AcceptChanges()
        ' Through the property setter, so OriginalRowState also becomes Unchanged.
        RowState = enumRowState.Unchanged
    End Sub


    Public Sub Delete()
        RowState = enumRowState.Deleted
    End Sub


    ''' <summary>
    ''' Does this object have any changes
    ''' </summary>
    Public Function HasChanges() As Boolean
        ' Added, Modified and Deleted all count as changes.
        If RowState = enumRowState.Unchanged Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' DBNull maps to the default Date, midnight on 1 January 0001, instead of reaching CDate.
    ''' </summary>
    Public Shared Function EvaluateDate(ByVal DateValue As Object) As Date
        If DateValue Is DBNull.Value Then
            Return #12:00:00 AM#
        End If

        Return CDate(DateValue)
    End Function

    ''' <summary>
    '''  Method that can be used to set a data value, fires the before and after status
    ''' </summary>
    Protected Friend Function SetDataValue(Of T)(ColumnName As String, ByRef OrginalValue As T, ByVal NewValue As T) As Boolean
        ' OrginalValue is the caller's backing field, passed ByRef so it can be assigned here.
        ' During deserialization the value is stored directly and True is returned.
        If isDeserialising = True Then
            OrginalValue = NewValue
            Return True
        End If

        Dim Cancel As Boolean = False

        Dim Args As New DataObjectRowBeforePropertyChangedEventArgs(Cancel, ColumnName, OrginalValue, NewValue)
        RaiseEvent BeforePropertyChanged(Me, Args)
        ' A cancelled change leaves the backing field untouched and returns False.
        If Args.Cancel Then
            Return False
        End If

        OrginalValue = NewValue
        ' Only Unchanged rows become Modified; an Added row stays Added after edits. For example,
        ' setting a property on an Unchanged row stores the value, sets RowState to Modified and
        ' raises PropertyChanged with the column name.
        If RowState = enumRowState.Unchanged Then
            RowState = enumRowState.Modified
        End If

        ' The owning collection listens for this and reports an ItemChanged list change.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(ColumnName))

        Return True
    End Function


    ''' <summary>
    '''  Method that can be used to get a value from a data object based on the property name
    ''' </summary>
    Public Function GetValue(Of T)(ByVal PropertyName As String) As T
        ' Search is by exact, case-sensitive name over all public properties. A failed cast to T
        ' inside the loop is wrapped with the property name and ToString of this object.
        Try
            For Each pi As PropertyInfo In Me.GetType.GetProperties
                If pi.Name = PropertyName Then Return CType(pi.GetValue(Me, Nothing), T)
            Next
        Catch ex As Exception
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString), ex)
        End Try

        ' No matching property gives the default value of T rather than an error.
        Return Nothing
    End Function


    ''' <summary>
    '''  Method that can be used to get a value from a data object based on the property name
    ''' </summary>
    Public Function GetValue(ByVal PropertyName As String) As Object
        Try

            For Each pi As PropertyInfo In Me.GetType.GetProperties
                ' Untyped form of the lookup above; Nothing when no property matches.
                If pi.Name = PropertyName Then Return pi.GetValue(Me, Nothing)
            Next
        Catch ex As Exception
            Throw New Exception(String.Format("Can not get value for property {0} on data object type {1}", PropertyName, Me.ToString), ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Method that can be used to set a value from a data object based on the property name
    ''' </summary>
    Public Sub SetValue(ByVal PropertyName As String, ByVal Value As Object)
        Try
            ' Only the first property with the name is set; an unknown name is silently ignored.
            For Each pi As PropertyInfo In Me.GetType.GetProperties
                If pi.Name = PropertyName Then
                    pi.SetValue(Me, Value, Nothing)
                    Exit For
                End If

            Next
        Catch ex As Exception
            Throw New Exception(String.Format("Can not set value for property {0} on data object type {1}", PropertyName, Me.ToString), ex)
        End Try
    End Sub


    ''' <summary>
    ''' Method that will return a list of property names in the object
    ''' </summary>
    Public Function PropertyNames() As List(Of String)
        Dim Results As New List(Of String)

        For Each pi As PropertyInfo In Me.GetType.GetProperties
            Results.Add(pi.Name)
        Next

        Return Results
    End Function


    ''' <summary>
    ''' IComparable implementation
    ''' </summary>
    Public Overridable Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

        ' Orders rows by the text of ToString for both sides; a Nothing argument compares as an
        ' empty string. The collection's Sort relies on this.
        Return String.Compare(Me.ToString, Convert.ToString(obj))
    End Function


    ''' <summary>
    '''  Method that will build a filter comparer object
    ''' </summary>
    Public Shared Function BuildComparer(ByVal Criteria As String, ByVal objType As Type) As Object
        ' Criteria is a VB boolean expression spliced into the If of a generated class
        ' FilterEvaluate that inherits objType. Its isMatch copies the passed row into itself, so
        ' the criteria can name the row's members directly. For example, "Age > 18" becomes "If
        ' Age > 18 then". The instance is returned as Object, so callers invoke isMatch
        ' late-bound.
        Dim oCodeProvider As Microsoft.VisualBasic.VBCodeProvider = New Microsoft.VisualBasic.VBCodeProvider()
        Dim Params As CompilerParameters = New CompilerParameters
        Dim oResults As CompilerResults = Nothing
        Dim objAssembly As Reflection.Assembly = Nothing
        Dim objClass As Object = Nothing

        ' Add DLL References  
        Params.ReferencedAssemblies.Add("system.dll")
        Params.ReferencedAssemblies.Add("system.data.dll")
        Params.ReferencedAssemblies.Add("system.xml.dll")
        Params.ReferencedAssemblies.Add("system.windows.forms.dll")
        Params.ReferencedAssemblies.Add("microsoft.visualbasic.dll")
        Params.ReferencedAssemblies.Add("tortenix.dataobject.dll")
        Params.ReferencedAssemblies.Add("tortenix.education.dataobject.dll")


        Params.CompilerOptions = "/t:library"
        ' The compiled filter assembly is loaded in memory rather than written as a file.
        Params.GenerateInMemory = True

        Dim sb As New System.Text.StringBuilder("")
        sb.Append("Imports System" + vbCrLf)
        sb.Append("Imports System.Data" + vbCrLf)
        sb.Append("Imports microsoft.visualbasic" + vbCrLf)
        sb.Append(vbCrLf)
        sb.Append("Partial Public Class FilterEvaluate" + vbCrLf + vbCrLf)
        sb.Append(vbCrLf)
        ' objType.ToString gives the full type name, so the type must be inheritable and reachable
        ' from the referenced assemblies.
        sb.Append(vbTab + "Inherits " + objType.ToString + vbCrLf)
        sb.Append(vbTab + "Public Function isMatch(dto as " + objType.ToString + ") as Object" + vbCrLf)
        sb.Append(vbTab + vbTab + "Me.CopyFrom(dto)" + vbCrLf)
        sb.Append(vbTab + vbTab + "If " + Criteria + " then " + vbCrLf)
        sb.Append(vbTab + vbTab + vbTab + "Return True" + vbCrLf)
        sb.Append(vbTab + vbTab + "Else" + vbCrLf)
        sb.Append(vbTab + vbTab + vbTab + "Return False" + vbCrLf)
        sb.Append(vbTab + vbTab + "End If" + vbCrLf)
        sb.Append(vbTab + "End Function" + vbCrLf)
        sb.Append("End Class" + vbCrLf)

        ' Compile the Assembly from source   
        Try

            oResults = oCodeProvider.CompileAssemblyFromSource(Params, sb.ToString)
            ' All compiler errors are joined under one message that starts with the criteria text.
            If oResults.Errors.Count <> 0 Then
                Dim err As String = "Cannot Compile Filter - " + Criteria
                For Each er As CompilerError In oResults.Errors
                    err = err + vbCrLf + er.ErrorText
                Next

                Throw New Exception(err)
            End If

            objAssembly = oResults.CompiledAssembly

            objClass = objAssembly.CreateInstance("FilterEvaluate")
            Return objClass

        Catch ex As Exception
            ' Only the message is carried on; the inner exception and its stack are not attached.
            Throw New Exception(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Before serialization, each public property whose type is a generic IList named
    ''' DataObjectCollection`1 gets its SerializeDataCollection called, so deleted rows travel
    ''' inside the main list. The match is by type name only.
    ''' </summary>
    <OnSerializing()>
    Friend Sub OnSerializing(context As StreamingContext)
        For Each pi As PropertyInfo In Me.GetType.GetProperties(BindingFlags.Instance Or BindingFlags.Public)
            If GetType(IList).IsAssignableFrom(pi.PropertyType) Then
                If pi.PropertyType.IsGenericType Then
                    If pi.PropertyType.Name = "DataObjectCollection`1" Then
                        Dim m As MethodInfo

                        m = pi.PropertyType.GetMethod("SerializeDataCollection")
                        If Not m Is Nothing Then
                            m.Invoke(pi.GetValue(Me, Nothing), Nothing)
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    <OnDeserializing()>
    Friend Sub OnDeserializing(context As StreamingContext)
        ' Suspends change tracking in SetDataValue while members are filled in.
        isDeserialising = True
    End Sub

    <OnDeserialized()>
    Friend Sub OnDeserialized(context As StreamingContext)
        Dim obj As Object

        For Each pi As PropertyInfo In Me.GetType.GetProperties(BindingFlags.Instance Or BindingFlags.Public)
            If GetType(IList).IsAssignableFrom(pi.PropertyType) Then
                If pi.PropertyType.IsGenericType Then
                    If pi.PropertyType.Name = "DataObjectCollection`1" Then
                        obj = pi.GetValue(Me, Nothing)
                        If obj Is Nothing Then
                            ' A collection missing from the data is created, which needs a
                            ' parameterless constructor, and assigned before deleted rows are
                            ' split back out.
                            obj = Activator.CreateInstance(pi.PropertyType)
                            pi.SetValue(Me, obj, Nothing)
                        End If

                        Dim m As MethodInfo

                        m = pi.PropertyType.GetMethod("DeSerializeDataCollection")
                        If Not m Is Nothing Then
                            m.Invoke(obj, Nothing)
                        End If
                    End If
                End If
            End If
        Next

        ' Cleared only after every nested collection has been rebuilt.
        isDeserialising = False
    End Sub


End Class

''' <summary>
''' SetDataValue creates these with Cancel False and reads Cancel after raising the event.
''' </summary>
Public Class DataObjectRowBeforePropertyChangedEventArgs
    Inherits EventArgs

    Public Property Cancel() As Boolean = False
    Public Property ColumnName() As String
    Public Property OldValue() As Object
    Public Property NewValue() As Object


    Public Sub New(Cancel As Boolean, ColumnName As String, OldValue As Object, NewValue As Object)
        Me.Cancel = Cancel
        Me.ColumnName = ColumnName
        Me.OldValue = OldValue
        Me.NewValue = NewValue

    End Sub


End Class
