' Declares a read-only view of a remission over an LKRemissionModel, exposing its value,
' availability flags and the school-year and service scope it covers.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKRemissionViewModel
    Inherits ILKBaseViewModel

    Property LKRemissionModel As LKRemissionModel

    ReadOnly Property RemissionDsc As String
    ReadOnly Property RemissionFullDsc As String
    ReadOnly Property RemissionType As String
    ''' <summary>
    ''' Held as a Single beside a free-text RemissionType, and the interface defines no link between
    ''' the two.
    ''' </summary>
    ReadOnly Property RemissionValue As Single
    ReadOnly Property AvailableOnline As Boolean
    ReadOnly Property AvailableForSchoolsPortal As Boolean
    ReadOnly Property RequestEvidence As Boolean
    ReadOnly Property Funding As Guid?
    ReadOnly Property ServiceTypeCategoryGroup As Integer
    ReadOnly Property ServiceType As Guid?
    ''' <summary>
    ''' Both bounds are Bytes, so each lies between 0 and 255, and nothing here requires
    ''' FromSchoolYear to be no greater than ToSchoolYear.
    ''' </summary>
    ReadOnly Property FromSchoolYear As Byte
    ReadOnly Property ToSchoolYear As Byte

End Interface
