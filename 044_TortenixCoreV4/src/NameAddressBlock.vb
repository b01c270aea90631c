''' <summary>
''' Holds nine lines, each a list of NameAddressBlockField entries with its own Enabled flag. The
''' flag and the list are separate fields, so filling a list does not set its flag, and clearing a
''' flag does not empty its list.
''' </summary>
Public Class NameAddressBlock
    ''' <summary>
    ''' Each list is created with the instance, so it starts empty rather than Nothing.
    ''' </summary>
    Public Line1 As New List(Of NameAddressBlockField)
    Public Line2 As New List(Of NameAddressBlockField)
    Public Line3 As New List(Of NameAddressBlockField)
    Public Line4 As New List(Of NameAddressBlockField)
    Public Line5 As New List(Of NameAddressBlockField)
    Public Line6 As New List(Of NameAddressBlockField)
    Public Line7 As New List(Of NameAddressBlockField)
    Public Line8 As New List(Of NameAddressBlockField)
    Public Line9 As New List(Of NameAddressBlockField)
    ''' <summary>
    ''' Flags default to False until set.
    ''' </summary>
    Public Line1Enabled As Boolean
    Public Line2Enabled As Boolean
    Public Line3Enabled As Boolean
    Public Line4Enabled As Boolean
    Public Line5Enabled As Boolean
    Public Line6Enabled As Boolean
    Public Line7Enabled As Boolean
    Public Line8Enabled As Boolean
    Public Line9Enabled As Boolean
End Class

Public Class NameAddressBlockField

    Public FieldName As String
End Class
