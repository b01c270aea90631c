Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "many-to-many" LK model.
''' </summary>
Public Interface ILKResourceCategoryViewModel

    Inherits ILKBaseViewModel

    Property LKResourceCategoryModel As LKResourceCategoryModel
    ''' <summary>
    ''' ResourceCategoryType below is a String, so its documented kinds are not enforced by this
    ''' contract.
    ''' </summary>
    ReadOnly Property ResourceCategoryDsc As String

    ''' <summary>
    ''' Represents a type of category - Learning, Room Booking, Spaces, Other.
    ''' </summary>
    ''' <value>[String]</value>
    ReadOnly Property ResourceCategoryType As String
End Interface
