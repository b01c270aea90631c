' Declares a read-only view of a resource location over an LKResourceLocationModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKResourceLocationViewModel
    Inherits ILKBaseViewModel

    Property LKResourceLocationModel As LKResourceLocationModel

    ReadOnly Property ResourceLocationDsc As String

End Interface
