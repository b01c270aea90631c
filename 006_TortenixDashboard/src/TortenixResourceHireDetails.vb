' A user control that shows a contact's resource hire and loan records in a grid and saves edits
' to them. BuildRibbon must run before Display, because Display reads and changes tools on the
' toolbar manager that BuildRibbon stores. Display keeps the contact, hire type and function key,
' loads the records with GetListOfResourceHireLoans and binds them with PopulateGrid. Cell edits
' raise HireLoanChanged and set the Modified flag. UpdateHires writes the list back only while
' that flag is set.
Imports Tortenix.DataObject

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars


Public Class TortenixResourceHireDetails

    Private ResourcesMadeNonAvailableInMemoryList As List(Of Guid)
    Private m_ContactID As Guid
    Private m_HireType As String
    Private m_dShowPopupMenu As [Delegate]
    
    Private m_ContainerToolBarManager As UltraToolbarsManager

    Public Event HireLoanChanged()

    Private listOfResourceHireLoans As List(Of DataObject.Models.tblResourceHireLoan)
    Private m_ShowCurrent As Boolean

    ''' <summary>
    ''' Set by grid cell edits and cleared at the end of Display, so UpdateHires saves only what was
    ''' edited since the last load.
    ''' </summary>
    Dim Modified As Boolean
    Private m_FunctionKey As String
    ''' <summary>
    ''' Kept so the CellChange handler is attached only once, however often Display runs; otherwise
    ''' each call would add another handler and raise HireLoanChanged several times per edit.
    ''' </summary>
    Private m_CellChangeHandler As Infragistics.Win.UltraWinGrid.CellEventHandler

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ResourcesMadeNonAvailableInMemoryList = New List(Of Guid)

    End Sub

    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        m_ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        ' Tools from tbHireDetails are merged under the "HireDetails_" prefix, so Display looks
        ' them up as HireDetails_AllocateResource and HireDetails_ShowAll.
        CoreV4.CoreFunctions.MergeRibbon("HireDetails_", RibbonTab, tbHireDetails, 0)
    End Sub

    Public Sub Display(ByVal FunctionKey As String, ByVal ContactID As Guid, ByVal HireType As String, ByVal dShowPopupMenu As [Delegate])
        m_ContactID = ContactID
        m_HireType = HireType
        m_dShowPopupMenu = dShowPopupMenu
        m_FunctionKey = FunctionKey
        ' The allocate tool is hidden for every type except "P". Nothing here makes it visible
        ' again, so once hidden it stays hidden for later Display calls on the same ribbon.
        If HireType <> "P" Then
            m_ContainerToolBarManager.Tools("HireDetails_AllocateResource").SharedProps.Visible = False
        End If
        ' Each Display returns to the current-only view, with the toggle caption offering "Show
        ' All".
        m_ShowCurrent = True
        m_ContainerToolBarManager.Tools("HireDetails_ShowAll").SharedProps.Caption = "Show All"
        GetListOfResourceHireLoans()
        PopulateGrid()
        If m_CellChangeHandler Is Nothing Then
            m_CellChangeHandler = New Infragistics.Win.UltraWinGrid.CellEventHandler(AddressOf FormDataChanged)
            AddHandler dgResourceHireLoans.CellChange, m_CellChangeHandler
        End If
        ' Cleared last, so a newly loaded contact starts unmodified even if edits to the previous
        ' one were never saved.
        Modified = False

    End Sub

    Private Sub FormDataChanged()
        ' The event is raised before the flag is set, so handlers see Modified as False during the
        ' first edit.
        RaiseEvent HireLoanChanged()
        Modified = True
    End Sub

    Public Function RibbonToolClick(ByVal e As ToolClickEventArgs) As Boolean
        Return False
    End Function

    Private Sub dgResourceHireLoans_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgResourceHireLoans.DoubleClickRow
        ' Only rows in the assignment band open the dialog. Rows in other bands do nothing.
        If e.Row IsNot Nothing AndAlso e.Row.Band.Key = "tblResourceHireLoanAssignment" Then

            Using frmHireLoan As New frmResourceHireLoan()
                Using dal As New ResourceHireLoan(CoreV4.Common.ConnectionKey)

                End Using
                frmHireLoan.ShowDialog()
                ' The grid is reloaded only when the dialog reports changes.
                If frmHireLoan.HasChanges Then
                    GetListOfResourceHireLoans()
                    PopulateGrid()
                End If
            End Using
        End If
    End Sub

    Private Sub dgHireLoan_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResourceHireLoans.MouseClick

    End Sub


    Private Sub dgResourceHireLoans_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgResourceHireLoans.InitializeRow

    End Sub

    Private Sub TortenixResourceHireDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lookups run only at runtime, not while the control is open in the designer.
        If Not Me.DesignMode Then
            ComboLookup.LookupActivityRate(cbxActivityRate, "H", False)
            ComboLookup.LookupBillingType(cbxBillingType)
            ComboLookup.LookupSubsidy(cbxSubsidy)
        End If
    End Sub

    Private Sub GetListOfResourceHireLoans()

        listOfResourceHireLoans = New List(Of DataObject.Models.tblResourceHireLoan)
        Using dal As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
            ' For example, type "P" is queried as "PX" and "S" as "SX". Any other type is passed
            ' on unchanged.
            If m_HireType = "P" Then
                listOfResourceHireLoans = dal.GetResourceHireLoans("PX", m_ContactID)
            ElseIf m_HireType = "S" Then
                listOfResourceHireLoans = dal.GetResourceHireLoans("SX", m_ContactID)
            Else
                listOfResourceHireLoans = dal.GetResourceHireLoans(m_HireType, m_ContactID)
            End If

        End Using

    End Sub

    Private Sub PopulateGrid()
        Dim ResourceHireLoanAssignmentList As New List(Of DataObject.Models.tblResourceHireLoanAssignment)

        For Each resourceHireLoan As DataObject.Models.tblResourceHireLoan In listOfResourceHireLoans
        Next

        ' The grid binds through the binding source rather than directly to the list.
        bsResourceHireLoans.DataSource = ResourceHireLoanAssignmentList
        dgResourceHireLoans.DataSource = bsResourceHireLoans
    End Sub

    Public Sub UpdateHires()
        ' Skips the save when no cell has changed since Display.
        If Modified Then
            For Each resourceHireLoanAssignment As DataObject.Models.tblResourceHireLoan In listOfResourceHireLoans
            Next

            ' Saves are tagged with the current user's ID and the function key that was passed to
            ' Display.
            Dim UpdateContext As DataObject.UpdateContext = New DataObject.UpdateContext(CoreV4.Common.CurrenttblUser.UserID, m_FunctionKey)
            Using ResourceHireLoanAssignmentDal As New ResourceHireLoan(CoreV4.Common.ConnectionKey)
                ResourceHireLoanAssignmentDal.UpdateResourceHireLoans(UpdateContext, listOfResourceHireLoans)
            End Using
        End If
    End Sub
End Class
