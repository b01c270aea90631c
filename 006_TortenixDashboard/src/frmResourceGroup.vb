' Shows one resource group for create or edit, with its description, accessories, category, ledger
' code, activity rate, VAT code and department, plus a grid of the resource types in that group.
' Populate loads the record, or starts a blank one for an empty ID, and DisplayData copies it into
' the controls. Edits to the bound controls raise FormDataChanged, which sets Modified. UpdateData
' copies the controls back into tblResourceGroup, so it must run before ValidateData and UpdateOK,
' which read only that record. UpdateOK also mirrors the change into the lookup list row before
' writing through the ResourceGroup data layer.
Imports System.ComponentModel

Public Class frmResourceGroup
    '********************************************************************************
    '*                      Resource Group Maintenance 
    '* 
    '* Description: This form displays the Resource Groups for 
    '*              maintenance.
    '********************************************************************************
    '--------------------------------------------------------------------------------
    ' Module wide declarations
    '--------------------------------------------------------------------------------
    Dim tblResourceGroup As DataObject.Models.tblResourceGroup
    ''' <summary>
    ''' The empty list here is replaced each time DisplayData runs, with the resource types of the
    ''' group being shown.
    ''' </summary>
    Dim m_dtoResourceTypeList As New BindingList(Of DataObject.dtoResourceTypeLookup)

    '--------------------------------------------------------------------------------
    Protected Overrides Sub SetFunctionKey()
        '-----------------------------------------------------------------------------
        '   Purpose:    Set m_functionKey to the key in tblListView to identify
        '               this form.
        '   Date:       22/07/08
        '-----------------------------------------------------------------------------
        m_FunctionKey = "ResourceGroup" 'Form corresponds to a parent module
    End Sub
    '--------------------------------------------------------------------------------
    Public Sub New()
        '-----------------------------------------------------------------------------
        '   Purpose:    Initialise the form
        '   Date:       18/07/2008
        '-----------------------------------------------------------------------------
        InitializeComponent()

        ' Registers this form's communication and extract menu entries, passing the description
        ' field token, a title and the communication info for tblResourceGroup.
        DefineCommunicationAndExtractMenuItems("{ResourceGroupDsc}", "Resource Groups",
                                    CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblResourceGroup"))

        ComboLookup.LookupResourceCategory(cbxResourceCategory)
        ComboLookup.LookupActivityRate(cbxActivityRate, "H", True)
        ComboLookup.LookupVatCode(cbxVATCode)
        ComboLookup.LookupDepartment(cbxDepartment)
        ' Some ValueChanged handlers are attached before their combos are filled or set, for
        ' example the ledger code combo is filled after its handler is added. DisplayData ends by
        ' resetting Modified, so those events do not leave a freshly loaded record marked as
        ' changed.
        AddHandler txtResourceGroup.TextChanged, AddressOf FormDataChanged
        AddHandler cbxResourceCategory.ValueChanged, AddressOf FormDataChanged
        AddHandler txtAccessories.TextChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxVATCode.ValueChanged, AddressOf FormDataChanged
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ' The ledger code controls are hidden when finance parameters use the activity rate ledger
        ' code, but UpdateData still copies cbxLedgerCode.Value into the record.
        If ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey).UseActivityRateLedgerCode = True Then
            lblLedgerCode.Visible = False
            cbxLedgerCode.Visible = False
        End If
        ' The department controls are hidden when department use is off, yet UpdateData still
        ' writes cbxDepartment.Value.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment = False Then
            cbxDepartment.Visible = False
            lblDepartment.Visible = False
        End If
        AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
        Me.ActiveControl = txtResourceGroup
    End Sub


    '--------------------------------------------------------------------------------
    Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As Guid) As Guid
        '-----------------------------------------------------------------------------
        ' Purpose: Populate the form fields with the resource group data from the database
        '          Return the Group as the ID
        ' Date: 29/07/2008
        '-----------------------------------------------------------------------------
        CurDisplayType = DisplayType

        ' An empty ID means a new record. Its key field is left editable, while an existing
        ' record's key becomes read only through the padlock.
        If ID = Guid.Empty Then '---- NEW RESOURCE GROUP
            tblResourceGroup = New DataObject.Models.tblResourceGroup
            Exists = False
            '---- A key field can be edited on a new record
            PadlockExtender1.SetEnablePadlock(txtResourceGroup, CoreV4.EnableType.Enabled)

        Else '---- EXISTING RESOURCE GROUP
            ' If the load fails, the message is shown and Exit Function returns the default Guid,
            ' which is Guid.Empty, the same result as the missing category case below.
            Try
                SyncLookupView(ID)
                Using DAL As New ResourceGroup(CoreV4.Common.ConnectionKey)
                    tblResourceGroup = DAL.GetResourceGroup(ID)
                End Using
                Exists = True
                '---- A key field can be read only on an existing record
                PadlockExtender1.SetEnablePadlock(txtResourceGroup, CoreV4.EnableType.ReadThenDisabled)

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Resource Group")
                Exit Function
            End Try
        End If

        '---- no point in continuing without at least one Resource Category
        If cbxResourceCategory.Rows.Count = 0 Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please define one or more Resource Categories before adding Resource Groups", "Resource Group")
            Return Guid.Empty
        End If

        '---- Create dummy resource group if new
        If tblResourceGroup Is Nothing Then  '---- OK- its a new record to display
            tblResourceGroup = New DataObject.Models.tblResourceGroup
            Exists = False
        End If
        '---- Set RecordCardDTO
        RecordCardDTO = tblResourceGroup
        '----Update the 'return' ID
        ID = tblResourceGroup.ResourceGroup

        DisplayData()

        txtResourceGroup.Focus()
        Return ID

    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        '-----------------------------------------------------------------------------
        '   Purpose:    to flag when form data has been changed
        '-----------------------------------------------------------------------------
        Modified = True
    End Sub
    '--------------------------------------------------------------------------------
    Public Overrides Function ValidateData() As String
        '-----------------------------------------------------------------------------
        ' Purpose: Validate the form data
        '          Return error message which is returned if data is invalid
        ' Date: 29/07/2008
        '-----------------------------------------------------------------------------
        Using DAL As New ResourceGroup(CoreV4.Common.ConnectionKey)
            Return DAL.ValidateResourceGroup(tblResourceGroup)
        End Using
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function UpdateOK() As Boolean
        '-----------------------------------------------------------------------------
        ' Purpose: Store the form data in the database
        '          Return False if an error
        ' Date: 29/07/2008
        '-----------------------------------------------------------------------------
        Try

            ' The lookup row is only touched in Edit mode and when the change tracker reports a
            ' change. Exists picks between updating the current lookup row and adding a new one to
            ' LKView.
            If CurDisplayType = CoreV4.formDisplayType.Edit AndAlso tblResourceGroup.ChangeTracker.State <> DataObject.Models.ObjectState.Unchanged Then
                '---Add or edit the grid value
                Dim dto As DataObject.dtoResourceGroupLookup
                If Exists Then
                    dto = DirectCast(LKbm.Current, DataObject.dtoResourceGroupLookup)
                Else
                    dto = New DataObject.dtoResourceGroupLookup
                    LKView.Add(dto)
                End If
                dto.ID = tblResourceGroup.ResourceGroup
                dto.ResourceGroupDsc = tblResourceGroup.ResourceGroupDsc
                dto.ResourceCategoryDsc = cbxResourceCategory.Text
                ' The binding manager is moved forward, then back, then set to the saved position.
                ' The final assignment restores the original row whatever the intermediate moves
                ' did, and the moves make bound controls re-read the edited item.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos
            End If

            Using DAL As New ResourceGroup(CoreV4.Common.ConnectionKey)
                DAL.UpdateResourceGroup(UpdateContext, tblResourceGroup)
            End Using
            ' Modified is cleared only after a successful write. On an exception the error is
            ' shown, False is returned and Modified keeps its value.
            Modified = False
            Return True
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function
    '--------------------------------------------------------------------------------
    Private Sub DisplayData()
        '-----------------------------------------------------------------------------
        ' Purpose: Initialise the form fields
        ' Date: 29/07/2008
        '-----------------------------------------------------------------------------
        txtResourceGroup.Text = tblResourceGroup.ResourceGroupDsc
        txtAccessories.Text = tblResourceGroup.Accessories

        ' The combos are set only for existing records, so a new record keeps whatever the combos
        ' already hold.
        If Exists Then
            cbxLedgerCode.Value = tblResourceGroup.LedgerCodeID
            cbxResourceCategory.Value = tblResourceGroup.ResourceCategory
            ' ActivityRate is nullable. When it has no value the combo is left unchanged rather
            ' than cleared.
            If tblResourceGroup.ActivityRate.HasValue Then cbxActivityRate.Value = tblResourceGroup.ActivityRate
            cbxVATCode.Value = tblResourceGroup.VATCode
            cbxDepartment.Value = tblResourceGroup.Department
        End If
        Using DAL As New ResourceType(CoreV4.Common.ConnectionKey) 'Resource types within this resource group
            ' Loads the resource types that belong to this group's key, for the grid beneath the
            ' fields.
            m_dtoResourceTypeList = New BindingList(Of DataObject.dtoResourceTypeLookup)(DAL.ResourceTypeLookup(False, tblResourceGroup.ResourceGroup))
        End Using
        ' Rebinds the grid's binding source to the list just built, because the field now refers
        ' to a new list.
        bsResourceType.DataSource = m_dtoResourceTypeList
        '---- Set form status to unmodified
        Modified = False
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Sub UpdateData()
        '-----------------------------------------------------------------------------
        ' Purpose: Update the table fields with the form data, ready to be saved
        '          to the database
        ' Date: 29/07/2008
        '-----------------------------------------------------------------------------
        '---- Update tblResourceGroup
        tblResourceGroup.ResourceGroupDsc = txtResourceGroup.Text
        tblResourceGroup.Accessories = txtAccessories.Text
        ' CType of an empty combo Value (Nothing) to Guid yields Guid.Empty. So an unselected
        ' category, ledger code, VAT code or department is stored as Guid.Empty, while
        ' ActivityRate as Guid? stays Nothing.
        tblResourceGroup.ResourceCategory = CType(cbxResourceCategory.Value, Guid)
        tblResourceGroup.LedgerCodeID = CType(cbxLedgerCode.Value, Guid)
        tblResourceGroup.ActivityRate = CType(cbxActivityRate.Value, Guid?)
        tblResourceGroup.VATCode = CType(cbxVATCode.Value, Guid)
        tblResourceGroup.Department = CType(cbxDepartment.Value, Guid)

    End Sub

    Private Sub frmResourceGroup_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs the base form's function setup when the form loads, after the constructor has
        ' filled the combos.
        InitialiseFunction()
    End Sub

    Private Sub dgResourceType_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgResourceType.DoubleClickRow
        ' Opens a separate resource type form for the double-clicked grid row, keyed by that row's
        ' ID cell.
        Dim frm As New frmResourceType
        frm.Display(CType(e.Row.Cells("ID").Value, Guid))
    End Sub
End Class
