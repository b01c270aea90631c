' Abstract base for view models that wrap an ILKRowBaseModel held in LKBaseModel. The wrapped
' model is exposed through the interface's Model member, and ObjectState is passed through to it.
' ShowItem is derived from ObjectState, so a Deleted row drops out of view. Subclasses fill in the
' overridable hooks for abbreviation, display name, formatted values, label text and visibility.
' Each default returns an empty string, False or Notspecified, so a subclass that overrides none
' of them still answers every call.
Imports Tortenix.Core.Serialisation

Partial Public MustInherit Class LKBaseViewModel
    Inherits BaseViewModel
    Implements ILKBaseViewModel

#Region "Constructors"
    Protected Sub New()
        MyBase.New()
        ' Every instance starts with ModifyProperties set to True, and a subclass constructor can
        ' turn it off afterwards.
        ModifyProperties = True
    End Sub

#End Region '#Region "Constructors"

    Public Enum FilterOperator
        EqualTo
        NotEqualTo
        GreaterThan
        LessThan
        GreaterThanOrEqualTo
        LessThanOrEqualTo
        StringMask
    End Enum
#Region "IViewModelProperties Implementation"
    Public MustOverride ReadOnly Property ID As Guid Implements ILKBaseViewModel.ID
    Public Property LKBaseModel As ILKRowBaseModel
    ''' <summary>
    ''' Private explicit implementation, so callers reach LKBaseModel through the interface under
    ''' the name Model.
    ''' </summary>
    Private ReadOnly Property ILKBaseViewModel_Model As ILKRowBaseModel Implements ILKBaseViewModel.Model
        Get
            Return LKBaseModel
        End Get
    End Property
    Public Property ModifyProperties As Boolean Implements ILKBaseViewModel.ModifyProperties

    Public Overridable Function GetAbbrv() As String
        Return ""
    End Function
    Public Overridable Function GetDisplayName() As String
        Return ""
    End Function

    ''' <summary>
    ''' The default answers False and leaves FormattedValue unchanged, meaning no user-supplied
    ''' formatting; overrides return True after writing their text into the ByRef argument.
    ''' </summary>
    Public Overridable Function UserGetFormattedValue(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Return False
    End Function
    Public Overridable Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Function
    ''' <summary>
    ''' The same contract as UserGetFormattedValue: False means no custom label, and FormattedValue
    ''' is left as the caller passed it.
    ''' </summary>
    Public Overridable Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Return False
    End Function

    Public Sub LookupChanged(Optional PropertyName As String = "") Implements ILKBaseViewModel.LookupChanged
        RaisePropertyChanged(PropertyName)
    End Sub

    Public Property ObjectState As DataEnums.ObjectStateEnum Implements ILKBaseViewModel.ObjectState
        Get
            If LKBaseModel Is Nothing Then
                ' With no model attached this returns the enum's default value, so ShowItem treats
                ' a model-less item as shown unless that default is Deleted.
                Return Nothing
            Else
                Return LKBaseModel.ObjectState
            End If
        End Get
        Set(value As DataEnums.ObjectStateEnum)
            ' The setter reads LKBaseModel without a check, so a model must be attached before
            ' ObjectState is set. ShowItem is raised as well because it is computed from
            ' ObjectState.
            If ChangePropertyValue(LKBaseModel.ObjectState, value) Then
                RaisePropertyChanged("ObjectState")
                RaisePropertyChanged("ShowItem")
            End If
        End Set
    End Property

    Public ReadOnly Property ShowItem As Boolean Implements ILKBaseViewModel.ShowItem
        Get
            If ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property DisplayName As String Implements ILKBaseViewModel.DisplayName
        Get
            Return ""
        End Get
    End Property

    Public Overridable ReadOnly Property AbbrvDsc As String Implements ILKBaseViewModel.AbbrvDsc
        Get
            Return ""
        End Get
    End Property

    Public Overridable Sub ItemClicked() Implements ILKBaseViewModel.ItemClicked
    End Sub

#End Region ' #Region "IViewModelProperties Implementation"

#Region " ILKBaseViewModel Implementation"

    Private m_Archive As Boolean
    Public Overridable ReadOnly Property Archive As Boolean Implements ILKBaseViewModel.Archive
        Get
            ' The base never assigns m_Archive; overriding the property is how a subclass supplies
            ' the value.
            Return m_Archive
        End Get
    End Property

    Public Property ParentCollection As ILKBaseViewModelCollection

#End Region '#Region " ILKBaseViewModel Implementation"


End Class
