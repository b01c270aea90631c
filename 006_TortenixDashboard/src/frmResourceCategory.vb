Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class frmResourceCategory
    Inherits frmRecordCardBase

    ' The Resource Category
    Private tblResourceCategory As tblResourceCategory

    ' The Resource Group list.
    Private m_dtoResourceGroupList As New List(Of dtoResourceGroupLookup)

    ''' <summary> Cascade Function Key</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceCategory"
    End Sub

    ''' <summary>
    ''' Change handlers are attached after InitializeComponent, so the designer's initial values do
    ''' not mark the form modified.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Communication & Extract
        DefineCommunicationAndExtractMenuItems("{CategoryDsc}", "Resource Categories",
                                               Tortenix.CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblResourceCategory"))

        ' Changed events
        AddHandler txtCategory.TextChanged, AddressOf FormDataChanged


        AddHandler optCategoryType.ValueChanged, AddressOf FormDataChanged

        ' Set active control
        ActiveControl = txtCategory

    End Sub

    ''' <summary>
    '''   Populate the form with data.
    ''' </summary>
    ''' <param name="DisplayType">  Type of the display <see cref="CoreV4.formDisplayType" /> </param>
    ''' <param name="ID">The record id (resource category id)</param>
    Public Overrides Function Populate(ByVal DisplayType As CoreV4.formDisplayType, ByVal ID As Guid) As Guid
        ' Set current display type.
        CurDisplayType = DisplayType

        ' The id may be empty, in which case, establish a new Resource Category
        If ID = Guid.Empty Then
            tblResourceCategory = New tblResourceCategory
            Exists = False
            ' A new record unlocks the name for search, while an existing one unlocks it for
            ' update.
            PadlockExtender1.SetEnablePadlock(txtCategory, CoreV4.EnableType.Search)
        Else

            ' Sync the lookup list view to the passed id.
            Try
                SyncLookupView(ID)

                ' Read the data.
                Using da = New ResourceCategory(CoreV4.Common.ConnectionKey)
                    ' This may return Nothing, and that case becomes a new record below.
                    tblResourceCategory = da.GetResourceCategory(ID, CoreV4.Common.IncludeArchive)
                End Using

                Exists = True
                PadlockExtender1.SetEnablePadlock(txtCategory, CoreV4.EnableType.Update)

            Catch ex As Exception
                CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Resource Category")
                ' Leaving here returns Guid.Empty and nothing is displayed.
                Exit Function
            End Try

        End If

        ' Check we actually have a Resource Category, if not, then
        ' Establish a new Resource Category
        If tblResourceCategory Is Nothing Then
            tblResourceCategory = New tblResourceCategory
            Exists = False
        End If
        ' Reset the default datagrid record card dto
        RecordCardDTO = tblResourceCategory

        ' Return the key of the record actually loaded, which differs from the argument when a new
        ' record was set up.
        ID = tblResourceCategory.ResourceCategory

        ' Display the data.
        DisplayData()

        ' Focus the cursor in Category Description
        txtCategory.Focus()

        ' Return ID
        Return ID
    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub

    Public Overrides Function ValidateData() As String
        Using da = New ResourceCategory(CoreV4.Common.ConnectionKey)
            ' This checks the entity, not the controls, so edits count only once UpdateData has
            ' copied them across.
            Return da.ValidateResourceCategory(tblResourceCategory)

        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean

        Dim dtoResourceCategory As dtoResourceCategoryLookup

        Try
            ' Determine whether this is a new record or an update.
            If CurDisplayType = CoreV4.formDisplayType.Update AndAlso tblResourceCategory.ChangeTracker.State <> ObjectState.Deleted Then

                ' Update existing Resource Category lookup entry.
                If Exists Then
                    ' Populate has already synced the lookup view to this record, so the current
                    ' lookup entry is the one being edited.
                    dtoResourceCategory = DirectCast(LKbm.Current, dtoResourceCategoryLookup)
                Else
                    ' We have a new Resource Category ID, so create a new
                    ' Resource Category look entry, otherwise we are going
                    ' to update the last entry (the first record instance)
                    ' which will become the latest updated record, which is
                    ' clearly wrong.
                    '
                    dtoResourceCategory = New dtoResourceCategoryLookup
                    LKView.Add(dtoResourceCategory)
                End If

                ' Update the lookup entry list with changes.
                dtoResourceCategory.ID = CType(tblResourceCategory.ResourceCategory, Guid?)
                dtoResourceCategory.ResourceCategoryDsc = tblResourceCategory.ResourceCategoryDsc


                ' Moving the position away and back raises a position change, so controls bound to
                ' the lookup list show the edited description.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            ' Update Resource Category changes.
            Using da = New ResourceCategory(CoreV4.Common.ConnectionKey)
                da.UpdateResourceCategory(UpdateContext, tblResourceCategory)
            End Using

            ' This is cleared only when the save did not throw.
            Modified = False

            Return True

        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Display the data.
    ''' </summary>
    Private Sub DisplayData()

        ' Display the data.
        txtCategory.Text = tblResourceCategory.ResourceCategoryDsc
        ' The value must match one of the option set's codes (I, S, C, R, L, A, G), and UpdateData
        ' writes it back as that string.
        optCategoryType.Value = tblResourceCategory.ResourceCategoryType

        ' Read through all relevant resource groups and assign to the list.
        Using da = New ResourceGroup(CoreV4.Common.ConnectionKey)
            m_dtoResourceGroupList = da.ResourceGrouplookup(False, tblResourceCategory.ResourceCategory)
        End Using

        ' Assign the Resource Group.
        bsResourceGroup.DataSource = m_dtoResourceGroupList



        ' Setting the text and option value above fires FormDataChanged, so the flag is cleared
        ' only after display.
        Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        ' Update Resource Category description.
        tblResourceCategory.ResourceCategoryDsc = txtCategory.Text

        ' Update Resource Category type.
        tblResourceCategory.ResourceCategoryType = CStr(optCategoryType.Value)

    End Sub

    Private Sub frmResourceCategory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        InitialiseFunction()

    End Sub


    Private Sub dgResourceGroup_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgResourceGroup.DoubleClickRow
        Dim ResourceGroup As New frmResourceGroup
        ' The hidden ID column holds the group key, and a row with an empty ID cell cannot be
        ' converted to a Guid here.
        ResourceGroup.Display(CType(e.Row.Cells("ID").Value, Guid))


    End Sub
End Class
