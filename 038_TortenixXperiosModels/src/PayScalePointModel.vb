' Holds one dated row of a pay scale, with twelve amounts and a travel allowance, linked to its
' scale through the PayScale key, and builds the SQLite statements for its table. The constructor
' zeroes every amount, stamps the effective date with the current local time and leaves PayScale
' as Guid.Empty. A point made here stays unlinked until PayScaleModel.AddPayScalePoint or the
' caller sets the key.
Imports System.Runtime.Serialization
Imports System.Text
Imports Tortenix.Xperios.Core

Public Class PayScalePointModel
    Inherits ListBaseModel

    <DataMember>
Public Property PayScalePoint() As Guid

	<DataMember>
Public Property PayScale() As Guid

	<DataMember>
Public Property EffectiveDate() As DateTime

	<DataMember>
Public Property PayScale01Amt() As Decimal

	<DataMember>
Public Property PayScale02Amt() As Decimal

	<DataMember>
Public Property PayScale03Amt() As Decimal

	<DataMember>
Public Property PayScale04Amt() As Decimal

	<DataMember>
Public Property PayScale05Amt() As Decimal

	<DataMember>
Public Property PayScale06Amt() As Decimal

	<DataMember>
Public Property PayScale07Amt() As Decimal

	<DataMember>
Public Property PayScale08Amt() As Decimal

	<DataMember>
Public Property PayScale09Amt() As Decimal

	<DataMember>
Public Property PayScale10Amt() As Decimal

	<DataMember>
Public Property PayScale11Amt() As Decimal

	<DataMember>
Public Property PayScale12Amt() As Decimal

	<DataMember>
Public Property TravelAllowance() As Decimal

	Public Sub New()
		PayScalePoint = Guid.NewGuid
		' Guid.Empty marks a point not yet tied to a scale.
		PayScale = Guid.Empty
		' Date.Now is local time, so a new point's effective date is the moment of construction,
		' time of day included.
		EffectiveDate = Date.Now
		PayScale01Amt = 0.00
		PayScale02Amt = 0.00
		PayScale03Amt = 0.00
		PayScale04Amt = 0.00
		PayScale05Amt = 0.00
		PayScale06Amt = 0.00
		PayScale07Amt = 0.00
		PayScale08Amt = 0.00
		PayScale09Amt = 0.00
		PayScale10Amt = 0.00
		PayScale11Amt = 0.00
		PayScale12Amt = 0.00
		TravelAllowance = 0.00
	End Sub

    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)
        Dim TableName As String = "tblPayScalePoint"

        ' With True every name built below carries the suffix; for example, the index becomes
        ' "tblPayScalePointMaster_PayScale".
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim SQL As New List(Of String)

        Dim SB As New StringBuilder
        ' Columns follow the property order, and RecordDeleted, ModifiedDateTime and
        ' LastSyncDateTime have no property in this class.
        SB.AppendLine("CREATE TABLE " & TableName & "(")
        SB.AppendLine("  [PayScalePoint] [text]  Not NULL Primary Key, ")
        SB.AppendLine("  [PayScale] [text]  Not NULL, ")
        SB.AppendLine("  [EffectiveDate] [datetime]  Not NULL, ")
        SB.AppendLine("  [PayScale01Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale02Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale03Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale04Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale05Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale06Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale07Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale08Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale09Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale10Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale11Amt] [money]  Not NULL, ")
        SB.AppendLine("  [PayScale12Amt] [money]  Not NULL, ")
        SB.AppendLine("  [TravelAllowance] [money]  Not NULL, ")
        SB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        SB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        SB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

        SQL.Add(SB.ToString)

		SB = New StringBuilder
		' Indexes the owning scale's key so that a scale's points can be found without scanning
		' the whole table.
		SB.AppendLine("CREATE INDEX " & TableName & "_PayScale On " & TableName & " (PayScale)")
		SQL.Add(SB.ToString)

		' Removing any earlier row first leaves exactly one tblSyncTables entry for this table
		' name.
		SQL.Add("delete from tblSyncTables where TableName='" & TableName & "'")
        SQL.Add("Insert into tblSyncTables values ('" & TableName & "',1)")


        Return SQL

    End Function
End Class
