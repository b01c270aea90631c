' Bundles user data rows split by value type into six lists, and each list starts out as an empty
' list.
Imports Tortenix.DataObject.Models

Public Class wrapUserData

    Public tblUserDataBits As New List(Of tblUserDataBit)
    Public tblUserDataInts As New List(Of tblUserDataInt)
    Public tblUserDataReals As New List(Of tblUserDataReal)
    Public tblUserDataSmallDateTimes As New List(Of tblUserDataSmallDateTime)
    Public tblUserDataTexts As New List(Of tblUserDataText)
    Public tblUserDataValueLists As New List(Of tblUserDataValueList)

End Class
