Imports Tortenix.Xperios.Models

''' <summary>
''' Form Interface
''' </summary>
Public Interface ILKTortenixFormViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The Model
    ''' </summary>
    Property LKTortenixFormModel As LKTortenixFormModel

    ReadOnly Property TortenixFormDsc As String
    ''' <summary>
    ''' Integer type code; the teacher flag is a separate Boolean with no unset state.
    ''' </summary>
    ReadOnly Property TortenixFormType As Integer
    ReadOnly Property AllowTeacherToView As Boolean

End Interface
