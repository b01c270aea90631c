' Presents one customer association record to a view by wrapping an LKCustomerAssociationModel
' held in the base class's LKBaseModel. Each data field (ID, CustomerID, ZendevioID) is paired
' with a _Label property, which prefers a user-defined label and falls back to a language string,
' and a _Visible property driven by UserCodeCheckVisibility. The model may start empty:
' EnsureItemLoadedAsync fetches it through CustomerAssociationProxy, and the setter then raises
' PropertyChanged. In design mode or without a model, the Guid properties return a fixed parsed
' Guid without reading the model.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKCustomerAssociationViewModel
    Inherits LKBaseViewModel
    Implements ILKCustomerAssociationViewModel

    ''' <summary>
    ''' Stores into the base class's LKBaseModel rather than a field of its own, so both names
    ''' always refer to the same object.
    ''' </summary>
    Public Property LKCustomerAssociationModel As LKCustomerAssociationModel Implements ILKCustomerAssociationViewModel.LKCustomerAssociationModel
        Get
            Return Me.LKBaseModel
        End Get

        Set(ByVal value As LKCustomerAssociationModel)
            Me.LKBaseModel = value
            ' Only this property's name is raised; the Guid, label and visibility getters read the
            ' model on demand.
            Me.RaisePropertyChanged(NameOf(LKCustomerAssociationModel))
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked first so the designer never reaches the model; a model that
            ' is not loaded takes the same branch.
            If Bootstrapper.IsDesignMode OrElse Me.LKCustomerAssociationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKCustomerAssociationModel.ID
        End Get

    End Property

    Public ReadOnly Property CustomerAssociation_Label As String
        Get
            Dim res As String = ""
            ' UserGetLabelDsc fills res and returns True when a user-defined label exists;
            ' otherwise the language lookup supplies the text, defaulting to "Customer
            ' Association".
            If Not Me.UserGetLabelDsc("CustomerAssociation", res) Then
                res = XperiosLanguage.GetLanguageString("CustomerAssociation", "Customer Association")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property CustomerAssociation_Visible As Boolean
        Get
            ' NotSpecified counts as visible, so the field shows unless explicitly hidden, and any
            ' other enum value hides it. This key is the literal "CustomerAssociation", while the
            ' other fields pass NameOf, which yields "CustomerID" or "ZendevioID".
            Select Case Me.UserCodeCheckVisibility("CustomerAssociation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property CustomerID As Guid Implements ILKCustomerAssociationViewModel.CustomerID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKCustomerAssociationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKCustomerAssociationModel.CustomerID
        End Get

    End Property

    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim res As String = ""
            If Not Me.UserGetLabelDsc("CustomerID", res) Then
                res = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.CustomerID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ZendevioID As Guid Implements ILKCustomerAssociationViewModel.ZendevioID
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKCustomerAssociationModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKCustomerAssociationModel.ZendevioID
        End Get

    End Property

    Public ReadOnly Property ZendevioID_Label As String
        Get
            Dim res As String = ""
            If Not Me.UserGetLabelDsc("ZendevioID", res) Then
                res = XperiosLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property ZendevioID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ZendevioID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return Me.GetDisplayName
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Loads only when no model is held; a model that is already loaded is kept, and ID is not
        ' compared with it.
        If Me.LKCustomerAssociationModel Is Nothing Then
            Dim dp As New CustomerAssociationProxy

            Dim model As ServerLKModelReplyContext(Of LKCustomerAssociationModel) = Await dp.CustomerAssociationLookupItemAsync(ID)
            ' On failure the model stays Nothing, so a later call retries, and the caller gets the
            ' proxy's reply converted to a ServerReplyContext.
            If model.Success = False Then
                Return model.ToServerReplyContext
            End If

            Me.LKCustomerAssociationModel = model.Model
        End If

        ' Both the fresh-load path and the already-loaded path return a new default
        ' ServerReplyContext.
        Return New ServerReplyContext

    End Function


End Class
