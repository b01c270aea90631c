''' <summary>
''' Describes one local table column: its name, type, not-null flag and primary-key flag.
''' </summary>
Public Class LocalTableColumn
    Property cid As Integer
    Property Name As String
    Property Type As Type
    Property NotNull As Boolean
    Property [PK] As Boolean 'Primary Key
End Class
