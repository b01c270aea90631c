Imports Tortenix.DataObject
''' <summary>
''' Finds available resources by reference or serial number, optionally of one resource type and
''' leaving out those already taken in memory, and returns the one (or the several) chosen.
''' </summary>
Public Class frmResourceSearch

    Private m_MultiSelect As Boolean
    Private m_ResourceType As Guid?
    Private m_NonAvailableList As List(Of Guid)

    Public Property HasChanges As Boolean
    Public Property MultiResource As New List(Of dtoResourceLookup)
    Public Property SingleResource As dtoResourceLookup

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ResourceSearch"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ResourceType Nothing searches every type. Resources whose IDs are in NonAvailableList are
    ''' left out of the results.
    ''' </summary>
    Public Sub Display(ByVal MultiSelect As Boolean, ByVal ResourceType As Guid?, ByVal NonAvailableList As List(Of Guid))
        m_MultiSelect = MultiSelect
        m_ResourceType = ResourceType
        m_NonAvailableList = If(NonAvailableList, New List(Of Guid))
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim ResourceList As List(Of dtoResourceLookup)
        Using oResource As New Resource(CoreV4.Common.ConnectionKey)
            ResourceList = oResource.ResourceLookup(False, If(rdoSerialNo.Checked, "SerialNo", "RefID"), txtSearch.Text)
        End Using

        Dim Found As New List(Of dtoResourceLookup)
        If ResourceList IsNot Nothing Then
            For Each oLookup In ResourceList
                ' Only available resources (status 0) of the asked type that are not taken.
                If oLookup.ResourceStatus <> tblResource.ResourceStatusTypes.Available Then Continue For
                If m_ResourceType.HasValue AndAlso oLookup.ResourceType <> m_ResourceType.Value Then Continue For
                If oLookup.ID.HasValue AndAlso m_NonAvailableList.Contains(oLookup.ID.Value) Then Continue For
                Found.Add(oLookup)
            Next
        End If
        dgResources.DataSource = Found
        If Found.Count = 0 Then CoreV4.CoreFunctions.ShowInformation("No available resources found", "Resource Search")
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        MultiResource = New List(Of dtoResourceLookup)
        If m_MultiSelect Then
            For Each Row In dgResources.Selected.Rows
                MultiResource.Add(CType(Row.ListObject, dtoResourceLookup))
            Next
        End If
        If MultiResource.Count = 0 AndAlso dgResources.ActiveRow IsNot Nothing Then
            MultiResource.Add(CType(dgResources.ActiveRow.ListObject, dtoResourceLookup))
        End If
        If MultiResource.Count = 0 Then
            CoreV4.CoreFunctions.ShowInformation("Please select a resource", "Resource Search")
            Exit Sub
        End If
        SingleResource = MultiResource(0)
        HasChanges = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dgResources_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgResources.DoubleClickRow
        btnOK.PerformClick()
    End Sub

End Class
