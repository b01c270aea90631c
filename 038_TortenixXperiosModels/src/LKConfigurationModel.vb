Imports Tortenix.Xperios.Core

''' <summary>
''' The configuration as a lookup row: the one settings record, keyed by its Configuration Guid.
''' </summary>
Public Class LKConfigurationModel
  Inherits ConfigurationModel
  Implements ILKRowBaseModel

  Private Property LKArchive As Boolean Implements ILKRowBaseModel.Archive
    Get
      Return Archive
    End Get
    Set(value As Boolean)
      Archive = value
    End Set
  End Property

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return Configuration
    End Get
  End Property
End Class
