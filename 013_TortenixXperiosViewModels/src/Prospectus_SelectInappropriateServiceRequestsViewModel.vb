' Wraps one row of the inappropriate service requests prospectus list so it can be bound to a UI,
' exposing three fields (ActivityDsc, ProspectusItem and ServiceRequest) from the underlying
' model. Each field has a value property plus label, visibility and tooltip properties. The label
' and tooltip first ask user-defined overrides and fall back to language strings. Each setter
' follows the same sequence: record the old value, push the new value through ChangePropertyValue,
' then flag the model, this row and the owning collection as modified, and finally fire the
' PropertyModified triggers. Rows reach their parent collection and root view model through
' ParentListCollection, which the constructor sets.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Public Class Prospectus_SelectInappropriateServiceRequestsViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As Prospectus_SelectInappropriateServiceRequestsViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As Prospectus_SelectInappropriateServiceRequestsModel
        Get
            Return ItemModelBase
        End Get
        Set

            ItemModelBase = Value
        End Set
    End Property

    ''' <summary>
    ''' In design mode the getter returns a fixed placeholder so designers show sample text without
    ''' a model. With no model it returns Nothing.
    ''' </summary>
    <VSEditor("", "ActivityDsc", MaxLength:=303)>
    Public Property ActivityDsc As String
        Get
            If IsDesignMode Then Return "(ActivityDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A Nothing value is ignored, so a bound control cannot clear this field to Nothing,
            ' while an empty string still goes through the full update path.
            If Value Is Nothing Then Return
            'Check For Null control value(Unable to set a data source value to nothing, so don't try)
            If ItemModel Is Nothing Then Return

            ' The old value is captured before the change so PropertyModified receives both old
            ' and new values for its triggers.
            Dim CurrentValue = ItemModel.ActivityDsc

            ' The modification flags below are set on every call that passes the guards, whatever
            ' ChangePropertyValue returned.
            If ChangePropertyValue(ItemModel.ActivityDsc, Value, "ActivityDsc") Then RaisePropertyChanged("ActivityDsc")

            ' Verify modification and update status
            ItemModel.MarkAsModified()
            ' Update Parent
            If Attached Then ParentCollection.Modified = True
            ' The parent collection is only flagged when this row was attached to it in the
            ' constructor, while the row's own flag is always set.
            Modified = True
            'Handle any event triggers associated with this item
            PropertyModified("ActivityDsc", CurrentValue, True)
        End Set
    End Property
    ''' <summary>
    ''' The label is recomputed on each read because user labels can differ per row. The fallback
    ''' "Activity" applies only when UserGetLabelDsc returns False.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' Note UserLabel is data dependent so may change between rows
            If UserGetLabelDsc("ActivityDsc", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' An explicit Hide or Show from user code wins. Notspecified defaults to visible, and any
    ''' other result gives False.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.PropertyGrid
                            ' In PropertyGrid view, an empty ActivityDsc hides the field. VB
                            ' string comparison treats Nothing as equal to "", so a null value
                            ' hides it too.
                            Return If(ActivityDsc = "", False, True)
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A user-defined tooltip takes precedence. An empty result from UserDefinedToolTip falls back
    ''' to the language string.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("ActivityDsc")
            ' Not in user table, must be edu file
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblProspectusItem", "ProspectusItem")>
    Public Property ProspectusItem As Guid
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' With no model attached, the getter yields Nothing, which for a Guid is its default
            ' value.
            Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.ProspectusItem)
        End Get
        Set

            ' Unlike ActivityDsc, there is no check on Value itself here, because a Guid value
            ' cannot be Nothing.
            If ItemModel Is Nothing Then Return

            Dim CurrentValue = Me.ItemModel.ProspectusItem

            If ChangePropertyValue(ItemModel.ProspectusItem, Value, "ProspectusItem") Then RaisePropertyChanged("ProspectusItem")

            ' Verify modification and update status
            Me.ItemModel.MarkAsModified()
            ' Update Parent
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            'Handle any event triggers associated with this item
            Me.PropertyModified("ProspectusItem", CurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' Note UserLabel is data dependent so may change between rows
            If UserGetLabelDsc("ProspectusItem", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return strLabelDsc
        End Get
    End Property
    ''' <summary>
    ''' The inner Select has no cases, so Notspecified always means visible for this field.
    ''' </summary>
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("ProspectusItem")
            ' Not in user table, must be edu file
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ProspectusItem_ToolTip", "Enter Prospectus Item")
            Return ToolTip
        End Get
    End Property
    <VSEditor("tblServiceRequest", "ServiceRequest")>
    Public Property ServiceRequest As Guid
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This follows the same pattern as ProspectusItem: no model means the Guid default.
            Return If(Me.ItemModel Is Nothing, Nothing, Me.ItemModel.ServiceRequest)
        End Get
        Set

            If ItemModel Is Nothing Then Return

            Dim CurrentValue = Me.ItemModel.ServiceRequest

            If ChangePropertyValue(ItemModel.ServiceRequest, Value, "ServiceRequest") Then RaisePropertyChanged("ServiceRequest")

            ' Verify modification and update status
            Me.ItemModel.MarkAsModified()
            ' Update Parent
            If Me.Attached Then Me.ParentCollection.Modified = True
            Me.Modified = True
            'Handle any event triggers associated with this item
            Me.PropertyModified("ServiceRequest", CurrentValue, True)

        End Set
    End Property
    Public ReadOnly Property ServiceRequest_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' Note UserLabel is data dependent so may change between rows
            If UserGetLabelDsc("ServiceRequest", strLabelDsc) = False Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceRequest_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceRequest")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceRequest_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip("ServiceRequest")
            ' Not in user table, must be edu file
            If ToolTip = "" Then ToolTip = XperiosLanguage.GetLanguageString("ServiceRequest_ToolTip", "Enter Service Request")
            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' This returns Nothing in design mode or when no parent collection was given, because the
    ''' constructor only sets ParentListCollection outside design mode.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.RootViewModel
        End Get
    End Property

    ''' <summary>
    ''' When Attach is True, the new row adds itself to the parent's VmList. Callers must therefore
    ''' not add it again. InitialiseViewModel runs before any ItemModel is assigned by a With
    ''' initializer.
    ''' </summary>
    Public Sub New(ParentCollection As Prospectus_SelectInappropriateServiceRequestsViewModelCollection, Attach As Boolean)
        MyBase.New()

        If Not IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If

        End If

        ItemTypeDsc = "Prospectus_SelectInappropriateServiceRequestss"
        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' This raises change notifications for all three visibility properties so bindings re-evaluate
    ''' them, then lets user code refresh any extra ones.
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        RaisePropertyChanged("ActivityDsc_Visible")
        RaisePropertyChanged("ProspectusItem_Visible")
        RaisePropertyChanged("ServiceRequest_Visible")
        UserRefreshVisibility()
    End Sub

End Class
