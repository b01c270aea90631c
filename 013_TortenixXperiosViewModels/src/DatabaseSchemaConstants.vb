''' <summary>
''' Layout sizes and spacings that TableEntity uses to work out node heights and to place child
''' nodes in the schema diagram.
''' </summary>
Public Class DatabaseSchemaConstants
    Public Const NodeXOffset As Integer = 350
    Public Const NodeYOffset As Integer = 20
    Public Const NodeHeaderHeight As Integer = 40
    Public Const SectionHeaderHeight As Integer = 15
    Public Const PropertyHeight As Integer = 14
    Public Const MaxSectionHeight As Integer = 300
End Class
