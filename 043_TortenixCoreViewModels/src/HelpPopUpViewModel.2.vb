Imports Tortenix.Xperios.Core

Partial Public Class HelpPopupViewModel
    Inherits BaseViewModel


    ''' <summary>
    ''' Where the help information should be displayed relative to the object that the help text is associated with.
    ''' </summary>


    ''' <summary>
    ''' All three values are in seconds.
    ''' </summary>
    Public Const DisplayPeriodConst As Integer = 10
    Public Const DisplayDelay As Integer = 5
    Public Const DisplayCharsPerSecond As Integer = 15

    ''' <summary>
    ''' Initialises the ViewModel - ensures that DisplayState is Init to FALSE and reconnects the Date TImer for the correct period
    ''' </summary>


End Class
