' Wraps one group equipment lookup model for display. Data fields such as GroupEquipmentDsc,
' GroupID and Cost each get a value property that reads the wrapped model, plus a _Label property
' and a _Visible property, and Cost also gets a formatted string. Value properties return fixed
' placeholders when Bootstrapper.isDesignMode is set or no model is assigned, so bindings work
' before data arrives. Labels prefer a user-defined text and fall back to the language table, and
' visibility follows the per-field setting from UserCodeCheckVisibility. GetItem loads the model
' from the server, and DisplayName and AbbrvDsc fall back in a chain to the description.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKGroupEquipmentViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupEquipmentViewModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Uses a fixed parsed Guid instead of the model's ID in design mode or while
            ' LKGroupEquipmentModel is Nothing, so reading ID never dereferences a missing model.
            Return If(Bootstrapper.isDesignMode OrElse LKGroupEquipmentModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKGroupEquipmentModel.ID)
        End Get
    End Property

    ''' <summary>
    ''' Every value property below reads through this model. GetItem sets it after a successful
    ''' load, and callers can also assign it directly.
    ''' </summary>
    Public Property LKGroupEquipmentModel As LKGroupEquipmentModel Implements ILKGroupEquipmentViewModel.LKGroupEquipmentModel



    'GroupEquipment
    Public ReadOnly Property GroupEquipment_Label As String
        Get
            Dim lbldsc As String = ""
            ' When a user-defined label exists, UserGetLabelDsc fills lbldsc and returns True.
            ' Otherwise the language table is asked for key "GroupEquipment" with "Group
            ' Equipment" as the default text. Every other _Label property follows this pattern
            ' with its own key and default.
            If Not UserGetLabelDsc("GroupEquipment", lbldsc) Then lbldsc = Language.GetLanguageString("GroupEquipment", "Group Equipment")
            Return lbldsc
        End Get
    End Property
    Public ReadOnly Property GroupEquipment_Visible As Boolean
        Get
            ' Maps the per-field visibility setting to a Boolean. Any value other than the three
            ' handled ones hides the field.
            Select Case UserCodeCheckVisibility("GroupEquipment")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.showifvalue : Return True 'approximation, need to override in your ViewModels
                Case Else : Return False
            End Select
        End Get
    End Property

    'GroupEquipmentDsc
    Public ReadOnly Property GroupEquipmentDsc As String Implements ILKGroupEquipmentViewModel.GroupEquipmentDsc
        Get
            ' The placeholder text is not empty, so in design mode GroupEquipmentDsc_Visible stays
            ' True even under showifvalue.
            Return If(Bootstrapper.isDesignMode OrElse LKGroupEquipmentModel Is Nothing, "(GroupEquipmentDsc Value)", LKGroupEquipmentModel.GroupEquipmentDsc)
        End Get
    End Property
    Public ReadOnly Property GroupEquipmentDsc_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("GroupEquipmentDsc", lbldsc) Then lbldsc = Language.GetLanguageString("GroupEquipmentDsc", "Group Equipment")
            Return lbldsc
        End Get
    End Property
    Public ReadOnly Property GroupEquipmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
                ' Under showifvalue the field hides only when the description is empty. VB string
                ' equality treats Nothing as "", so a Nothing description also hides it.
                Case TortenixCoreEnums.CheckVisibilityEnum.showifvalue : If GroupEquipmentDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    'GroupID
    Public ReadOnly Property GroupID As Guid Implements ILKGroupEquipmentViewModel.GroupID
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKGroupEquipmentModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKGroupEquipmentModel.GroupID)
        End Get
    End Property
    Public ReadOnly Property GroupID_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("GroupID", lbldsc) Then lbldsc = Language.GetLanguageString("GroupID", "Group ID")
            Return lbldsc
        End Get
    End Property
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.showifvalue : Return True 'approximation, need to override in your ViewModels
                Case Else : Return False
            End Select
        End Get
    End Property

    'SizeRequired
    Public ReadOnly Property SizeRequired As Boolean Implements ILKGroupEquipmentViewModel.SizeRequired
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKGroupEquipmentModel Is Nothing, False, LKGroupEquipmentModel.SizeRequired)
        End Get
    End Property
    Public ReadOnly Property SizeRequired_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("SizeRequired", lbldsc) Then lbldsc = Language.GetLanguageString("SizeRequired", "Size Required")
            Return lbldsc
        End Get
    End Property
    Public ReadOnly Property SizeRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SizeRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.showifvalue : Return True 'approximation, need to override in your ViewModels
                Case Else : Return False
            End Select
        End Get
    End Property

    'SizeExample
    Public ReadOnly Property SizeExample As String Implements ILKGroupEquipmentViewModel.SizeExample
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKGroupEquipmentModel Is Nothing, "(SizeExample Value)", LKGroupEquipmentModel.SizeExample)
        End Get
    End Property
    Public ReadOnly Property SizeExample_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("SizeExample", lbldsc) Then lbldsc = Language.GetLanguageString("SizeExample", "Size Example")
            Return lbldsc
        End Get
    End Property
    Public ReadOnly Property SizeExample_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SizeExample")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
                ' Applies the same empty-or-Nothing test as GroupEquipmentDsc_Visible, here to
                ' SizeExample.
                Case TortenixCoreEnums.CheckVisibilityEnum.showifvalue : If SizeExample = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    'Mandatory
    Public ReadOnly Property Mandatory As Boolean Implements ILKGroupEquipmentViewModel.Mandatory
        Get
            Return If(Bootstrapper.isDesignMode OrElse LKGroupEquipmentModel Is Nothing, False, LKGroupEquipmentModel.Mandatory)
        End Get
    End Property
    Public ReadOnly Property Mandatory_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("Mandatory", lbldsc) Then lbldsc = Language.GetLanguageString("Mandatory", "Mandatory")
            Return lbldsc
        End Get
    End Property
    Public ReadOnly Property Mandatory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mandatory")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.showifvalue : Return True 'approximation, need to override in your ViewModels
                Case Else : Return False
            End Select
        End Get
    End Property

    'Cost
    Public ReadOnly Property Cost As Decimal Implements ILKGroupEquipmentViewModel.Cost
        Get
            ' In design mode or with no model the value is 1D, not 0. That keeps Cost_Visible True
            ' under showifvalue and gives Cost_Formatted a non-zero amount to show in the
            ' designer.
            Return If(Bootstrapper.isDesignMode OrElse LKGroupEquipmentModel Is Nothing, 1D, LKGroupEquipmentModel.Cost)
        End Get
    End Property
    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim lblfmt As String = ""
            ' A user-supplied formatted value wins. Otherwise {0:c} uses the current culture's
            ' currency pattern, so 12.5 becomes "$12.50" under en-US.
            If Not UserGetFormattedValue("Cost", lblfmt) Then lblfmt = String.Format("{0:c}", Cost)
            Return lblfmt
        End Get
    End Property
    Public ReadOnly Property Cost_Label As String
        Get
            Dim lbldsc As String = ""
            If Not UserGetLabelDsc("Cost", lbldsc) Then lbldsc = Language.GetLanguageString("Cost", "Cost")
            Return lbldsc
        End Get
    End Property
    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.show : Return True
                ' For example, a Cost of 0 hides the field under showifvalue, while 0.01 shows it.
                Case TortenixCoreEnums.CheckVisibilityEnum.showifvalue : If Cost = 0 Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Falls back in two steps: first GetAbbrv from the base class, then an abbreviation
            ' built from DisplayName, which may itself come from GroupEquipmentDsc.
            Dim s As String = Me.GetAbbrv
            If s = "" Then s = CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return s
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim str As String = Me.GetDisplayName
            ' An empty base display name falls back to the description. In design mode or without
            ' a model, that description is the placeholder text.
            If str = "" Then str = Me.GroupEquipmentDsc
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Loads one item by ID through the proxy. On failure it returns the converted server reply and
    ''' keeps the current model. On success it replaces the model and returns a new
    ''' ServerReplyContext.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
        Dim proxy As New Tortenix.DataProxy.GroupEquipmentProxy
        Dim ServerReply As ServerLKModelReplyContext(Of LKGroupEquipmentModel) = Await proxy.GroupEquipmentLookupItemAsync(ID, False)
        If Not ServerReply.Success Then
            Return ServerReply.ToServerReplyContext
        End If
        Me.LKGroupEquipmentModel = ServerReply.Model

        Return New ServerReplyContext
    End Function


End Class
