' A list-item view model that exposes one row of a customer-association model as bindable
' properties, each with a value, a label, a visibility flag and a tooltip. Getters read from the
' wrapped model, return placeholder values in design mode, and return Nothing when no model is
' set. Setters write through ChangePropertyValue, mark the model and this item modified, push the
' modified flag to the parent collection only when attached, and report the old value to
' PropertyModified. The constructor stores the parent collection and adds the item to its VmList
' when attaching, then runs initialisation and toolbar setup.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class CustomerAssociation_SelectDetailedAssociationsViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base ParentListCollection. DirectCast passes Nothing through, so this is
    ''' Nothing in design mode, where the constructor never sets the parent.
    ''' </summary>
    Public Shadows ReadOnly Property ParentCollection As CustomerAssociation_SelectDetailedAssociationsViewModelCollection
        Get
            Return DirectCast(ParentListCollection, CustomerAssociation_SelectDetailedAssociationsViewModelCollection)
        End Get
    End Property

    'Model
    Public Shadows Property ItemModel As Models.CustomerAssociation_SelectDetailedAssociationsModel
        Get
            Return ItemModelBase
        End Get
        Set(value As Models.CustomerAssociation_SelectDetailedAssociationsModel)
            ItemModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' The attribute names table tblContact, column ContactName and a length of 100. The setter
    ''' does not check that length itself.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName() As String
        Get
            ' In design mode a fixed placeholder is returned so a designer shows text without a
            ' model.
            If Bootstrapper.IsDesignMode = True Then
                Return "(ContactName Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.ContactName
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' A Nothing value is ignored completely: no change, no modified flags and no
            ' PropertyModified call. An empty string still passes.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    ' The old value is captured before ChangePropertyValue runs, so
                    ' PropertyModified receives the prior value rather than the new one.
                    Dim OldvalueStr As String = ItemModel.ContactName
                    ' RaisePropertyChanged fires only when ChangePropertyValue returns True.
                    If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
                        RaisePropertyChanged("ContactName")
                    End If

                    ' These steps run even when ChangePropertyValue returns False. For example,
                    ' setting "A" over "A" still marks the model, this item and an attached parent
                    ' as modified.
                    ItemModel.MarkAsModified()
                    ' Only an attached item pushes the modified flag up to its parent collection.
                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("ContactName", OldvalueStr, True)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A user-defined label from UserGetLabelDsc takes priority. Otherwise the language string for
    ''' the key is used, with "Contact Name" as its default text.
    ''' </summary>
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim labelDsc As String = ""
            Dim myLabelFound As Boolean = UserGetLabelDsc("ContactName", labelDsc)
            If myLabelFound = False Then
                labelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' Invisible and Visible map directly. InVisibleWhenEmpty hides the field only in View mode
    ''' when the value is empty, and any other result hides it.
    ''' </summary>
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InVisibleWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic, a Nothing string compares equal to "", so a missing
                        ' model also hides the field in View mode.
                        If ContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A user tooltip is used when it is non-empty. Because of the "" comparison, Nothing also
    ''' falls back to the default text.
    ''' </summary>
    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim tTxt As String = UserDefinedToolTip("ContactName")
            If tTxt = "" Then tTxt = "Enter ContactName"
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' The value is a Guid, so the setter has no Nothing guard; every assignment reaches the model
    ''' when one exists.
    ''' </summary>
    <VSEditor("tblCustomerAssociation", "CustomerAssociation")>
    Public Property CustomerAssociation() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CustomerAssociation
                Else
                    ' Guid is a structure, so Nothing here yields the type's default value rather
                    ' than a null.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            ' As with the string setters, the model and this item are marked modified whether or
            ' not ChangePropertyValue reports a change.
            If Not ItemModel Is Nothing Then
                Dim OldvalueStr As Guid = ItemModel.CustomerAssociation
                If ChangePropertyValue(ItemModel.CustomerAssociation, value, "CustomerAssociation") Then
                    RaisePropertyChanged("CustomerAssociation")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("CustomerAssociation", OldvalueStr, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerAssociation_Label As String
        Get
            Dim labelDsc As String = ""
            Dim myLabelFound As Boolean = UserGetLabelDsc("CustomerAssociation", labelDsc)
            If myLabelFound = False Then
                labelDsc = XperiosLanguage.GetLanguageString("CustomerAssociation", "Customer Association")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerAssociation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerAssociation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InVisibleWhenEmpty
                    ' For this Guid field the empty case is never tested, so InVisibleWhenEmpty
                    ' keeps it visible in every view mode.
                    Dim xx = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerAssociation_ToolTip As String
        Get
            Dim tTxt As String = UserDefinedToolTip("CustomerAssociation")
            If tTxt = "" Then tTxt = "Enter CustomerAssociation"
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' This follows the same write-through and modified-flag pattern as CustomerAssociation, and is
    ''' tied to column CustomerID of tblCustomerAssociation.
    ''' </summary>
    <VSEditor("tblCustomerAssociation", "CustomerID")>
    Public Property CustomerID() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CustomerID
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Guid)
            If Not ItemModel Is Nothing Then
                Dim OldvalueStr As Guid = ItemModel.CustomerID
                If ChangePropertyValue(ItemModel.CustomerID, value, "CustomerID") Then
                    RaisePropertyChanged("CustomerID")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("CustomerID", OldvalueStr, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerID_Label As String
        Get
            Dim labelDsc As String = ""
            Dim myLabelFound As Boolean = UserGetLabelDsc("CustomerID", labelDsc)
            If myLabelFound = False Then
                labelDsc = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InVisibleWhenEmpty
                    ' As with CustomerAssociation, InVisibleWhenEmpty leaves this Guid field
                    ' visible regardless of ViewMode.
                    Dim xx = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerID_ToolTip As String
        Get
            Dim tTxt As String = UserDefinedToolTip("CustomerID")
            If tTxt = "" Then tTxt = "Enter CustomerID"
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' An Integer property; in design mode the getter returns 1 as a sample value.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerNo")>
    Public Property CustomerNo() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CustomerNo
                Else
                    ' For an Integer, Nothing converts to 0.
                    Return Nothing
                End If
            End If
        End Get
        Set(value As Integer)
            If Not ItemModel Is Nothing Then
                Dim OldvalueStr As Integer = ItemModel.CustomerNo
                If ChangePropertyValue(ItemModel.CustomerNo, value, "CustomerNo") Then
                    RaisePropertyChanged("CustomerNo")
                End If

                ItemModel.MarkAsModified()
                If Attached = True Then ParentCollection.Modified = True
                Modified = True
                PropertyModified("CustomerNo", OldvalueStr, True)
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerNo_Label As String
        Get
            Dim labelDsc As String = ""
            Dim myLabelFound As Boolean = UserGetLabelDsc("CustomerNo", labelDsc)
            If myLabelFound = False Then
                labelDsc = XperiosLanguage.GetLanguageString("CustomerNo", "Customer No")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InVisibleWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty. For example, with no model the getter returns 0,
                        ' so in View mode the field is hidden.
                        If CustomerNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerNo_ToolTip As String
        Get
            Dim tTxt As String = UserDefinedToolTip("CustomerNo")
            If tTxt = "" Then tTxt = "Enter CustomerNo"
            Return tTxt
        End Get
    End Property

    ''' <summary>
    ''' Tied to column CustomerPrefix of tblCustomer with a length of 20. The setter does not
    ''' enforce that length.
    ''' </summary>
    <VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=20)>
    Public Property CustomerPrefix() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(CustomerPrefix Value)"
            Else
                If ItemModel IsNot Nothing Then
                    Return ItemModel.CustomerPrefix
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As String)
            ' As with ContactName, a Nothing value is discarded before any model or flag change.
            If Not value Is Nothing Then
                If Not ItemModel Is Nothing Then
                    Dim OldvalueStr As String = ItemModel.CustomerPrefix
                    If ChangePropertyValue(ItemModel.CustomerPrefix, value, "CustomerPrefix") Then
                        RaisePropertyChanged("CustomerPrefix")
                    End If

                    ItemModel.MarkAsModified()
                    If Attached = True Then ParentCollection.Modified = True
                    Modified = True
                    PropertyModified("CustomerPrefix", OldvalueStr, True)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CustomerPrefix_Label As String
        Get
            Dim labelDsc As String = ""
            Dim myLabelFound As Boolean = UserGetLabelDsc("CustomerPrefix", labelDsc)
            If myLabelFound = False Then
                labelDsc = XperiosLanguage.GetLanguageString("CustomerPrefix", "Customer Prefix")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property CustomerPrefix_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerPrefix")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.InVisibleWhenEmpty
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing prefix compares equal to "" here too, so it is treated as
                        ' empty.
                        If CustomerPrefix = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CustomerPrefix_ToolTip As String
        Get
            ' Falls back to the fixed text when the user tooltip is "" or Nothing.
            Dim tTxt As String = UserDefinedToolTip("CustomerPrefix")
            If tTxt = "" Then tTxt = "Enter CustomerPrefix"
            Return tTxt
        End Get
    End Property


    ''' <summary>
    ''' The parent updateable view model is taken from the parent collection. It is Nothing when
    ''' there is no parent collection, as in design mode.
    ''' </summary>
    ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the parent collection in the same way, and is Nothing without one.
    ''' </summary>
    ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' In design mode the parent, the Attached flag and the VmList registration are all skipped.
    ''' ItemTypeDsc and the two setup calls always run.
    ''' </summary>
    Public Sub New(ParentCollection As CustomerAssociation_SelectDetailedAssociationsViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            MyBase.ParentListCollection = ParentCollection
            MyBase.Attached = Attach
            If Attach = True Then
                ' Me.ParentCollection reads the ParentListCollection assigned just above, so this
                ' line must stay after that assignment.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        MyBase.ItemTypeDsc = "CustomerAssociation_SelectDetailedAssociationss"

        ' Initialisation and toolbar setup run after the parent and Attached are set, so both are
        ' already in place when they execute.
        Call InitialiseViewModel()
        Call DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Each read builds a new item and a new collection. Outside design mode, the True argument
    ''' adds the item to that new collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property CustomerAssociation_SelectDetailedAssociationsViewModel_DesignMode As CustomerAssociation_SelectDetailedAssociationsViewModel
        Get
            Dim x As New CustomerAssociation_SelectDetailedAssociationsViewModel(New CustomerAssociation_SelectDetailedAssociationsViewModelCollection, True)
            Dim m As New Models.CustomerAssociation_SelectDetailedAssociationsModel
            ' An empty model is assigned, so outside design mode the getters read model fields
            ' instead of returning Nothing.
            x.ItemModelBase = m
            Return x
        End Get
    End Property

End Class
