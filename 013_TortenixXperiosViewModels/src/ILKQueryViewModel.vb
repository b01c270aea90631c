' Declares a read-only view of a stored query over an LKQueryModel. It exposes the query's
' descriptions, sharing flag, author, SQL text and section placement.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKQueryViewModel
    Inherits ILKBaseViewModel

    Property LKQueryModel As LKQueryModel

    ReadOnly Property QueryDsc As String
    ReadOnly Property QueryFullDsc As String
    ReadOnly Property Share As Boolean
    ''' <summary>
    ''' QueryType and QuerySection are plain Integers, and the interface gives their values no
    ''' meaning.
    ''' </summary>
    ReadOnly Property QueryType As Integer
    ReadOnly Property Tags As String
    ReadOnly Property Author As String
    ReadOnly Property QuerySQL As String
    ReadOnly Property QuerySection As Integer
    ReadOnly Property QuerySubSection As String

End Interface
