' Wraps one invoice-allocation model for display and editing, exposing its ErrorMessage and
' ErrorNumber, each with label, visibility and tooltip companions. Setters write through
' ChangePropertyValue into the model, then flag the model, this item and, when attached, the
' parent collection as modified, and finally pass the old value to PropertyModified. The item
' reaches its collection through ParentListCollection, set in the constructor, and gets its parent
' updateable and container view models from that collection. In design mode the getters return
' fixed sample values instead of reading a model.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class DLReceipt_CreateInvoiceAllocationViewModel
    Inherits ListItemBaseViewModel

'DLReceipt_CreateInvoiceAllocationViewModel Methods
    Public ReadOnly Property ParentCollection As DLReceipt_CreateInvoiceAllocationViewModelCollection
        Get
            ' ParentListCollection is only assigned in the constructor outside design mode.
            Return ParentListCollection
        End Get
    End Property
    
    Public Property ItemModel As DLReceipt_CreateInvoiceAllocationModel
        Get
            Return ItemModelBase
        End Get
        Set(value As DLReceipt_CreateInvoiceAllocationModel)
            ItemModelBase = value
        End Set
    End Property
    
    <VSEditor("", "ErrorMessage", MaxLength:=1)>
    Public Overloads Property ErrorMessage As String
        Get
            ' In the designer a placeholder is returned so bindings show text without a model.
            If Bootstrapper.IsDesignMode Then Return "(ErrorMessage Value)"
    
            ' Yields Nothing when no model is set.
            Return ItemModel?.ErrorMessage
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so the message can be blanked with an empty string but
            ' not set to Nothing through this setter.
            If value Is Nothing Then Exit Property
    
            Dim OldValue As String
    
            If ItemModel Is Nothing Then
                Exit Property
            Else
                OldValue = ItemModel.ErrorMessage
            End If
    
            ' PropertyChanged is raised only when ChangePropertyValue reports a change, but the
            ' modified flags and PropertyModified below run on every assignment, including one
            ' with an unchanged value.
            If ChangePropertyValue(Of String)(ItemModel.ErrorMessage, value, "ErrorMessage") Then
                RaisePropertyChanged("ErrorMessage")
            End If
    
            ItemModel.MarkAsModified()
            ' The collection is flagged only when this item was added to its VmList at
            ' construction.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ErrorMessage", OldValue, True)
        End Set
    End Property
    
    Public ReadOnly Property ErrorMessage_Label As String
        Get
            Dim LabelText As String = ""
            ' A user-defined label wins; otherwise the language string for key "ErrorMessage" is
            ' used, with "Error Message" passed as the default text.
            If Not UserGetLabelDsc("ErrorMessage", LabelText) Then LabelText = XperiosLanguage.GetLanguageString("ErrorMessage", "Error Message")
            Return LabelText
        End Get
    End Property
    
    Public ReadOnly Property ErrorMessage_Visible As Boolean
        Get
            ' Any result not matched by a case falls through to False.
            Select Case UserCodeCheckVisibility("ErrorMessage")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' VB string comparison treats Nothing as "", so with no model this also
                        ' hides the field in Detail view; for example, an empty message in Detail
                        ' gives False, and any other view mode gives True.
                        Return If(ErrorMessage = "", False, True)
                    Else
                        Return True
                    End If
            End Select
    
            Return False
        End Get
    End Property
    
    Public ReadOnly Property ErrorMessage_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ErrorMessage")
            ' An empty user tooltip falls back to fixed text.
            If ToolTip = "" Then ToolTip = "Enter ErrorMessage"
            Return ToolTip
        End Get
    End Property
    
    <VSEditor("", "ErrorNumber")>
    Public Overloads Property ErrorNumber As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
    
            ' With no model this converts Nothing to Integer, so the getter returns 0.
            Return If(ItemModel?.ErrorNumber, Nothing)
        End Get
        Set(value As Integer)
            ' Unlike ErrorMessage there is no guard on the value, so any integer including 0 is
            ' written.
            Dim OldValue As Integer
    
            If ItemModel Is Nothing Then
                Exit Property
            Else
                OldValue = ItemModel.ErrorNumber
            End If
    
            If ChangePropertyValue(Of Integer)(ItemModel.ErrorNumber, value, "ErrorNumber") Then
                RaisePropertyChanged("ErrorNumber")
            End If
    
            ItemModel.MarkAsModified()
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("ErrorNumber", OldValue, True)
        End Set
    End Property
    
    Public ReadOnly Property ErrorNumber_Label As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ErrorNumber", LabelText) Then LabelText = XperiosLanguage.GetLanguageString("ErrorNumber", "Error Number")
            Return LabelText
        End Get
    End Property
    
    Public ReadOnly Property ErrorNumber_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ErrorNumber")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOff
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOn
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Detail Then
                        ' A zero number, which is also what a missing model reads as, hides the
                        ' field in Detail view.
                        Return If(ErrorNumber = 0, False, True)
                    Else
                        Return True
                    End If
            End Select
    
            Return False
        End Get
    End Property
    
    Public ReadOnly Property ErrorNumber_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ErrorNumber")
            If ToolTip = "" Then ToolTip = "Enter ErrorNumber"
            Return ToolTip
        End Get
    End Property
    
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Both parent lookups yield Nothing when there is no parent collection.
            Return ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property
    
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            Return ParentCollection?.ParentContainerViewModel
        End Get
    End Property
    
    Public Sub New(ByVal ParentCollection As DLReceipt_CreateInvoiceAllocationViewModelCollection, ByVal Attach As Boolean)
        If Not Bootstrapper.IsDesignMode Then
            '1. Set the ParentList to the passed List this VM will be attached to (if any)
            ParentListCollection = ParentCollection
            '2. Has the VM been attached to a Parent "ViewModelList". (If ParentList is Nothing, the VM couldn't be attached)
            Me.Attached = Attach
            ' Attach True requires a non-Nothing collection, because the item adds itself to
            ' VmList here through ParentCollection, which reads the ParentListCollection assigned
            ' just above; callers must not add it again.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        '3. Set the Item Type 
        ItemTypeDsc = "DLReceipt_CreateInvoiceAllocations"
        '4. Initialise any local (Model dependant) ViewModels
        InitialiseViewModel()
    	' These steps also run in design mode, where the item is never attached.
    	DefineMenuToolBar()
    End Sub
    
    Public Shared ReadOnly Property DLReceipt_CreateInvoiceAllocationViewModel_DesignMode As DLReceipt_CreateInvoiceAllocationViewModel
    	Get
    		' Builds an instance around a new empty collection and a default model, which is
    		' assigned directly through ItemModelBase.
    		Dim DLReceipt_CreateInvoiceAllocationVM As New DLReceipt_CreateInvoiceAllocationViewModel(New DLReceipt_CreateInvoiceAllocationViewModelCollection, True)
    		Dim DLReceipt_CreateInvoiceAllocation As New DLReceipt_CreateInvoiceAllocationModel
    
    		DLReceipt_CreateInvoiceAllocationVM.ItemModelBase = DLReceipt_CreateInvoiceAllocation
    
    		Return DLReceipt_CreateInvoiceAllocationVM
    	End Get
    End Property
    
End Class
