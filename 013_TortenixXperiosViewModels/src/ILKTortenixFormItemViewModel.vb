' Exposes one item of a form over a settable LKTortenixFormItemModel, linked by a required
' TortenixForm Guid and carrying a SequenceNo.
Imports Tortenix.Xperios.Models

''' <summary>
''' Form Interface
''' </summary>
Public Interface ILKTortenixFormItemViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The Model
    ''' </summary>
    Property LKTortenixFormItemModel As LKTortenixFormItemModel

    ReadOnly Property TortenixForm As Guid
    ReadOnly Property TortenixFormItemType As Byte
    ''' <summary>
    ''' SequenceNo is a Byte, so at most 256 distinct numbers, 0 to 255, are available within a
    ''' form.
    ''' </summary>
    ReadOnly Property SequenceNo As Byte
    ReadOnly Property Label As String
    ReadOnly Property SubLabel As String
    ''' <summary>
    ''' MinValue with MaxValue, and MinChar with MaxChar, are Integer pairs, and the interface does
    ''' not require the minimum to be at most the maximum.
    ''' </summary>
    ReadOnly Property MinValue As Integer
    ReadOnly Property MaxValue As Integer
    ReadOnly Property ValidRegex As String
    ReadOnly Property ValidFormula As String
    ReadOnly Property MaxChar As Integer
    ReadOnly Property MinChar As Integer
    ReadOnly Property ColumnName As String
End Interface
