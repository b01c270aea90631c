' Describes one schema object (a trigger, function, view, procedure, index or foreign key) by its
' name, table, schema and creation script, as a data contract. The drop statement is not a data
' member. DropObjectScript builds it on demand from ObjectType, ObjectName, TableName and
' SchemaName. CompareTo orders objects by creation script alone and ignores spaces and line
' breaks, so scripts that differ only in layout compare as equal.
Imports System.ServiceModel
Imports System.Runtime.Serialization

<DataContract()> _
Public Class DatabaseObject
    Implements IComparable

    ''' <summary>
    ''' Each EnumMember value matches the member's numeric value, since the members after Trigger =
    ''' 1 count up to ForeignKey = 6.
    ''' </summary>
    <DataContract()> _
    Public Enum ObjectTypeEnum
        <EnumMember(VALUE:="1")> _
        Trigger = 1

        <EnumMember(VALUE:="2")> _
        UserFunction
        <EnumMember(VALUE:="3")> _
        View
        <EnumMember(VALUE:="4")> _
        StoredProcedure
        <EnumMember(VALUE:="5")> _
        Index
        <EnumMember(VALUE:="6")> _
        ForeignKey
    End Enum

    Public Sub New()
        ' Does Nothing
    End Sub

    ''' <summary>
    ''' Creates a Database Object.
    ''' </summary>
    ''' <param name="ObjectName">The name of the object.</param>
    ''' <param name="ObjectType">The type of object.</param>
    ''' <param name="CreateObjectScript">The actual object creation script.</param>
    ''' <remarks></remarks>
    Public Sub New(ObjectName As String,
                   ObjectType As ObjectTypeEnum,
                   CreateObjectScript As String)

        Me.ObjectType = ObjectType
        Me.CreateObjectScript = CreateObjectScript
        Me.ObjectName = ObjectName

    End Sub

    Public Sub New(ObjectName As String,
                   ObjectType As ObjectTypeEnum,
                   CreateObjectScript As String,
                   TableName As String,
                   SchemaName As String)

        Me.New(ObjectName,
               ObjectType,
               CreateObjectScript)

        Me.TableName = TableName

        ' In Visual Basic a Nothing string equals "", so a Nothing schema is stored as "" and
        ' later takes the unqualified stored procedure drop.
        If SchemaName = "" Then
            Me.SchemaName = ""
        Else
            Me.SchemaName = SchemaName
        End If

    End Sub

    <DataMember()>
    Public Property ObjectType As ObjectTypeEnum

    <DataMember()>
    Public Property TableName As String

    <DataMember()>
    Public Property ObjectName As String

    <DataMember()>
    Public Property SchemaName As String

    <DataMember()>
    Public Property CreateObjectScript As String

    Public ReadOnly Property DropObjectScript As String
        Get
            Select Case Me.ObjectType
                Case ObjectTypeEnum.Index
                    Dim x = CreateObjectScript.TrimStart

                    ' The check is case-sensitive and runs after leading whitespace is trimmed.
                    ' For example, "  CREATE INDEX IX_a ON t(c)" with TableName t and ObjectName
                    ' IX_a gives DROP INDEX [t].[IX_a]. Any other start, including lowercase
                    ' "create", is dropped as a table constraint.
                    If x.StartsWith("CREATE ") Then
                        ' This is a "create index" statement.
                        Return "DROP INDEX [" & TableName & "].[" & ObjectName & "]"
                    Else
                        ' This is a  alter table ADD CONSTRAINT [PK_tblCurrencyExchangeRate] PRIMARY KEY Clustered Script.
                        Return "Alter table [" & TableName & "] drop constraint [" & ObjectName & "]"
                    End If

                Case ObjectTypeEnum.ForeignKey
                    Return "Alter table [" & TableName & "] drop constraint [" & ObjectName & "]"

                ' Function, view and trigger drops always use the dbo schema, because SchemaName
                ' is read only for stored procedures.
                Case ObjectTypeEnum.UserFunction
                    Return "DROP FUNCTION [dbo].[" & ObjectName & "]"

                Case ObjectTypeEnum.StoredProcedure
                    If SchemaName = "" Then
                        Return "DROP PROCEDURE " & ObjectName
                    Else
                        Return "DROP PROCEDURE [" & SchemaName & "].[" & ObjectName & "]"
                    End If

                Case ObjectTypeEnum.View
                    Return "DROP VIEW [dbo].[" & ObjectName & "]"

                Case ObjectTypeEnum.Trigger
                    Return "DROP TRIGGER [dbo].[" & ObjectName & "]"

                Case Else
                    ' Reached only for an ObjectType value outside the six defined members.
                    Return ""

            End Select

        End Get
    End Property

    ''' <summary>
    ''' obj must be a non-null DatabaseObject, and both scripts must be non-null. CType throws for
    ''' any other type, and a Nothing argument fails when its script is read.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo

        Dim otherObject = CType(obj, DatabaseObject)

        ' Only spaces, CR and LF are stripped, not tabs. For example, "CREATE VIEW v" followed by
        ' CrLf and "AS SELECT 1" becomes "CREATEVIEWvASSELECT1", the same as "CREATE VIEW v AS
        ' SELECT 1", so the two compare as 0.
        Dim otherScript As String = otherObject.CreateObjectScript.Replace(" ", "").Replace(ControlChars.CrLf, "").Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "")
        Dim thisScript As String = Me.CreateObjectScript.Replace(" ", "").Replace(ControlChars.CrLf, "").Replace(ControlChars.Cr, "").Replace(ControlChars.Lf, "")

        Return thisScript.CompareTo(otherScript)

    End Function


End Class
