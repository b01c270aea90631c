''' <summary>
''' A type of list view model item that requires a containing view model to save changes - rollup is the same as Baseviewmodel
''' </summary>
Public MustInherit Class DependantBaseViewModel(Of T As IBaseModel)
    Inherits BaseViewModel

    Implements IDependantBaseViewModel(Of T)


#Region "Data"

    ''' <summary>
    ''' Our underlying data base items
    ''' </summary>
    Public Property ItemModel() As T Implements IDependantBaseViewModel(Of T).ItemModel

    ''' <summary>
    ''' With no model the item reports Unchanged. The setter needs ItemModel to be set.
    ''' </summary>
    Public Property ObjectState() As DataEnums.ObjectStateEnum Implements IDependantBaseViewModel(Of T).ObjectState
        Get
            If ItemModel Is Nothing Then Return DataEnums.ObjectStateEnum.Unchanged
            Return ItemModel.ObjectState
        End Get
        Set(ByVal value As DataEnums.ObjectStateEnum)
            ItemModel.ObjectState = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Should this item be shown in the list? The underlying list container gets this value from the item and always
    ''' wants to show all if one is modified.
    ''' </summary>
    Public Overridable ReadOnly Property ShowItem() As Boolean Implements IDependantBaseViewModel(Of T).ShowItem
        Get
            ' Deleted items are hidden from the list. ItemModel must be set, because it is
            ' read without a null check.
            If ItemModel.IsDeleted Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Lets outside code, such as a container, raise a change notification for any property on
    ''' this item.
    ''' </summary>
    Public Sub ItemModified(ByVal PropertyName As String) Implements IDependantBaseViewModel(Of T).ItemModified
        RaisePropertyChanged(PropertyName)
    End Sub

    Protected Overridable Sub PropertyModified(ByVal PropertyName As String)
        'We do nothing with the property modified, just needed to allow children to subscribe
    End Sub

    ''' <summary>
    ''' The interface member forwards to the protected overridable, so derived items can react
    ''' to changes without exposing the method publicly.
    ''' </summary>
    Private Sub PropertyModifiedExt(ByVal PropertyName As String) Implements IDependantBaseViewModel(Of T).PropertyModified
        PropertyModified(PropertyName)
    End Sub

    ''' <summary>
    ''' Load lists of possible values for UI controls
    ''' </summary>
    Public Overridable Sub LoadLookups()
    End Sub

    ''' <summary>
    ''' Set default values - called prior to the user seeing the UI for the object
    ''' </summary>
    Public Overridable Sub SetDefaults() Implements IDependantBaseViewModel(Of T).SetDefaults
    End Sub

    ''' <summary>
    ''' Notspecified leaves the visibility decision to the caller. Override to decide per
    ''' property.
    ''' </summary>
    Public Overridable Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Function

    ''' <summary>
    ''' An empty string means no custom label for the property.
    ''' </summary>
    Public Overridable Function UserGetLabelDsc(ByVal PropertyName As String) As String
        Return ""
    End Function


    Protected LookupsLoaded As Boolean = False

    ''' <summary>
    ''' Is this item selected
    ''' </summary>
    Public Overridable Property IsSelected() As Boolean Implements IDependantBaseViewModel(Of T).IsSelected
        Get
            Return m_IsSelected
        End Get
        Set(ByVal value As Boolean)
            ' No change notification is raised, so bound views are not told about selection
            ' changes.
            m_IsSelected = value
        End Set
    End Property
    Private m_IsSelected As Boolean

End Class
