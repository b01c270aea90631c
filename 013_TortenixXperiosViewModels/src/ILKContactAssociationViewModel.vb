''' <summary>
''' Row linking a contact to a child contact, with role, persona, access flags and the child's name
''' details.
''' </summary>
Public Interface ILKContactAssociationViewModel
    Inherits ILKBaseViewModel

    Property LKContactAssociationModel() As Models.LKContactAssociationModel
    ''' <summary>
    ''' ContactID and ChildContactID are both required, non-nullable keys.
    ''' </summary>
    ReadOnly Property ContactID As Guid
    ReadOnly Property ChildContactID As Guid

    ''' <summary>
    ''' JobRole and Persona are nullable keys, with JobRoleDsc and PersonaDsc as their matching
    ''' display strings.
    ''' </summary>
    ReadOnly Property JobRole As Guid?

    ReadOnly Property IsPrimaryContact As Boolean
    ReadOnly Property JobTitle() As String
    ReadOnly Property Persona() As Guid?
    ReadOnly Property PortalAccess As Boolean
    ReadOnly Property Email() As String
    ReadOnly Property SignSLAs() As Boolean

    ReadOnly Property ContactName As String

    ReadOnly Property Title() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property LastName() As String

    ReadOnly Property Mobile1() As String
    ReadOnly Property ZendevioContactID() As Guid?
    ReadOnly Property JobRoleDsc() As String
    ReadOnly Property PersonaDsc() As String

    ReadOnly Property Tags() As String
End Interface
