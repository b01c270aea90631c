Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Job Role View Model
''' </summary>
Public Interface ILKJobRoleViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' One description column; the model is the only settable member.
    ''' </summary>
    Property LKJobRoleModel As LKJobRoleModel

    ReadOnly Property JobRoleDsc As String

End Interface
