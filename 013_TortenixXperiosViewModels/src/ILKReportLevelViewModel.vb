' Declares a read-only view of a report level over an LKReportLevelModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKReportLevelViewModel
    Inherits ILKBaseViewModel

    Property LKReportLevelModel As LKReportLevelModel

    ReadOnly Property LevelDsc As String
    ReadOnly Property Position As Integer
    ''' <summary>
    ''' Kept separate from Position, so ordering and numeric value can differ.
    ''' </summary>
    ReadOnly Property NumericValue As Integer
    ReadOnly Property ColourHex As String

End Interface
