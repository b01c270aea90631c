' Record card form that shows and edits one product group description on top of frmRecordCardBase.
' Populate loads the tblProductGroup record through the Product data access object, or creates a
' new one, publishes it as RecordCardDTO and fills txtProductGroupDsc through DisplayData. Text
' edits set Modified. UpdateData writes the text back into the record, and UpdateOK saves it,
' first syncing the lookup list for adds. The constructor also registers communication and extract
' menu items, keyed on the ProductGroupDsc placeholder and the communication info for
' tblProductGroup. Populate must run first, since the record field is otherwise Nothing.
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Public Class frmProductGroup
    Inherits frmRecordCardBase

    Private tblProductGroup As DataObject.Models.tblProductGroup

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' This runs after InitializeComponent so the designer-built controls and menus already
        ' exist when the items are defined.
        DefineCommunicationAndExtractMenuItems("{ProductGroupDsc}", "ProductGroups", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblProductGroup"))
        ' Add any initialization after the InitializeComponent() call.
        AddHandler txtProductGroupDsc.TextChanged, AddressOf FormDataChanged
        ActiveControl = txtProductGroupDsc

    End Sub

    ''' <summary>
    ''' Guid.Empty creates a blank record with the padlock set for adding, and any other ID loads
    ''' the stored one with the padlock set for editing. If loading throws, the message is shown and
    ''' Guid.Empty is returned without displaying anything.
    ''' </summary>
    Public Overrides Function Populate(DisplayType As formDisplayType, ID As Guid) As Guid
        txtProductGroupDsc.Focus()
        Me.CurDisplayType = DisplayType
        If ID = Guid.Empty Then
            tblProductGroup = New DataObject.Models.tblProductGroup
            Me.Exists = False
            PadlockExtender1.SetEnablePadlock(txtProductGroupDsc, EnableType.EnableOnAdd)
        Else
            Try
                Me.SyncLookupView(ID)
                Using dal As New Product(ConnectionKey)
                    tblProductGroup = dal.GetProductGroup(ID)
                End Using
                Me.Exists = True
                PadlockExtender1.SetEnablePadlock(txtProductGroupDsc, EnableType.EnableOnEdit)
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "ProductGroup")
                Exit Function
            End Try
        End If

        ' A Nothing result from GetProductGroup is replaced by a blank record marked as not
        ' existing, so DisplayData never dereferences Nothing.
        If tblProductGroup Is Nothing Then
            tblProductGroup = New DataObject.Models.tblProductGroup
            Me.Exists = False
        End If
        ID = tblProductGroup.ProductGroup

        RecordCardDTO = tblProductGroup
        Me.DisplayData()
        Return ID

    End Function

    Private Sub FormDataChanged(sender As Object, e As System.EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function UpdateOK() As Boolean

        Try
            ' Only non-deleted adds update the lookup list. The current row is edited when the
            ' record exists, and otherwise a new row is added to LKView.
            If ((Me.CurDisplayType = formDisplayType.Add) AndAlso (tblProductGroup.ChangeTracker.State <> ObjectState.Deleted)) Then
                Dim lookupTbl As DataObject.dtoProductGroupLookup
                If Me.Exists Then
                    lookupTbl = DirectCast(Me.LKbm.Current, dtoProductGroupLookup)
                Else
                    lookupTbl = New dtoProductGroupLookup
                    Me.LKView.Add(lookupTbl)
                End If

                lookupTbl.ID = tblProductGroup.ProductGroup
                lookupTbl.ProductGroupDsc = tblProductGroup.ProductGroupDsc
                ' The step forward and back, followed by restoring the saved position, makes the
                ' binding manager announce the edited row to its bound views.
                Dim LKpos As Integer = Me.LKbm.Position
                Me.LKbm.Position += 1
                Me.LKbm.Position -= 1
                Me.LKbm.Position = LKpos
            End If
            Using dal As New Product(ConnectionKey)
                dal.UpdateProductGroup(UpdateContext, tblProductGroup)
            End Using

            ' Reached only when UpdateProductGroup does not throw. Any exception shows an error
            ' and returns False, leaving Modified set.
            Modified = False

            Return True

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function

    '**************************************************************************
    ' Name:DisplayData()
    ' Purpose: displays member data 
    '**************************************************************************
    Private Sub DisplayData()


        txtProductGroupDsc.Text = tblProductGroup.ProductGroupDsc

        ' Assigning the text fires FormDataChanged, so Modified is reset here so that a freshly
        ' loaded record does not count as edited.
        Modified = False
    End Sub

    '**************************************************************************
    ' Name:UpdateData()
    ' Purpose: updates member data from the form
    '**************************************************************************
    Public Overrides Sub UpdateData()
        tblProductGroup.ProductGroupDsc = txtProductGroupDsc.Text

    End Sub

    '**************************************************************************
    ' Name:frm_Load(sender As Object, e As EventArgs)  Handles Me.Load
    ' Purpose: initialises the function
    '**************************************************************************
    Private Sub frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    Private Sub frmBase_Fill_Panel_Paint(sender As Object, e As PaintEventArgs) Handles frmBase_Fill_Panel.Paint

    End Sub

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ProductGroup"
    End Sub

End Class
