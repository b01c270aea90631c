' Shows and edits a single product record. Populate fills the three lookup combos, then either
' loads the product by ID or starts a new record, and shows it through DisplayData. Any edit to a
' bound control sets Modified through FormDataChanged. UpdateData copies the control values back
' into the held tblProduct, and UpdateOK saves it through the Product proxy, first mirroring the
' description into the lookup list when the form is in Lookup mode. The tblProduct field is the
' state these methods share, so Populate must run before DisplayData, UpdateData or UpdateOK.
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataProxy
Imports Tortenix.CoreV4

Public Class frmProduct

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.DefineCommunicationAndExtractMenuItems("{ProductDsc}", "Products", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblProduct"))
        ' Add any initialization after the InitializeComponent() call.
        AddHandler txtProductDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxProductGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxVatCode.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler curUnitPrice.ValueChanged, AddressOf FormDataChanged
        AddHandler txtUnitOfSale.TextChanged, AddressOf FormDataChanged

    End Sub

    Private tblProduct As tblProduct

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Product"
    End Sub

    Public Overrides Function Populate(DisplayType As CoreV4.formDisplayType, ID As Guid) As Guid

        ComboLookup.LookupProductGroup(cbxProductGroup)
        ComboLookup.LookupVatCode(cbxVatCode)
        ComboLookup.LookupLedgerCode(cbxLedgerCode)

        txtProductDsc.Focus()

        CurDisplayType = DisplayType

        ' Guid.Empty means a new record, so the description is left writable (Write). An existing
        ' record is loaded and its description padlocked with Always.
        If ID = Guid.Empty Then
            tblProduct = New tblProduct
            Exists = False
            PadlockExtender1.SetEnablePadlock(txtProductDsc, CoreV4.EnableType.Write)
        Else
            Try
                SyncLookupView(ID)
                Using oProduct As New Product(CoreV4.Common.ConnectionKey)
                    tblProduct = oProduct.GetProduct(ID)
                End Using
                Exists = True
                PadlockExtender1.SetEnablePadlock(txtProductDsc, CoreV4.EnableType.Always)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Product")
                ' Exit Function returns the default Guid, so a failed load gives the caller
                ' Guid.Empty.
                Exit Function
            End Try
        End If

        ' If GetProduct returns Nothing, the form falls back to a new record, and the ID returned
        ' below is that new object's Product key.
        If tblProduct Is Nothing Then
            tblProduct = New tblProduct
            Exists = False
        End If

        ID = tblProduct.Product

        RecordCardDTO = tblProduct

        DisplayData()

        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean


        Try
            ' In Lookup mode the lookup row is updated before saving: the current row when the
            ' product exists, or a newly added row otherwise. Deleted records skip this step.
            If CurDisplayType = CoreV4.formDisplayType.Lookup AndAlso tblProduct.ChangeTracker.State <> ObjectState.Deleted Then

                Dim oLookup As DataObject.dtoProductLookup
                If Exists Then
                    oLookup = CType(LKbm.Current, DataObject.dtoProductLookup)
                Else
                    oLookup = New DataObject.dtoProductLookup
                    LKView.Add(oLookup)
                End If
                oLookup.ID = tblProduct.Product
                oLookup.ProductDsc = tblProduct.ProductDsc
                ' Moving the position forward, back and then to its saved value makes the binding
                ' manager leave and re-enter the row, so bound views show the edited description.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using oProduct As New Product(CoreV4.Common.ConnectionKey)
                oProduct.UpdateProduct(UpdateContext, tblProduct)
            End Using
            ' Only a successful save clears Modified. After an exception it stays set and False is
            ' returned.
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    Private Sub DisplayData()

        txtProductDsc.Text = tblProduct.ProductDsc

        ' Records in the Added state keep the combos at the values Populate's lookups left them
        ' with, instead of taking the record's unset keys.
        If tblProduct.ChangeTracker.State <> ObjectState.Added Then
            cbxProductGroup.Value = tblProduct.ProductGroup
            cbxVATCode.Value = tblProduct.VATCode
            cbxLedgerCode.Value = tblProduct.LedgerCodeID
        End If
        curUnitPrice.Value = tblProduct.UnitPrice
        txtUnitOfSale.Text = tblProduct.UnitOfSale

        Modified = False

    End Sub

    Public Overrides Sub UpdateData()
        tblProduct.ProductDsc = txtProductDsc.Text
        tblProduct.ProductGroup = cbxProductGroup.Value
        tblProduct.VATCode = cbxVatCode.Value
        tblProduct.LedgerCodeID = cbxLedgerCode.Value
        tblProduct.UnitOfSale = txtUnitOfSale.Text
        tblProduct.UnitPrice = curUnitPrice.Value
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub


End Class
