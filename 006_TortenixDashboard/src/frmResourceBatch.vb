Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
''' <summary>
''' Creates a batch of new resources of one type, numbered from the first number with the given
''' reference prefix (for example V1001, V1002 ...). A reference already in use stops the batch
''' before anything is saved.
''' </summary>
Public Class frmResourceBatch

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceBatch"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupResourceType(cbxResourceType, False)
        numQuantity.Value = 1
        numFirstNo.Value = 1
        dtpPurchaseDate.Value = Now.Date
    End Sub

    Private Sub frmResourceBatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("Resource type : {0}", cbxResourceType.Text))
        Options.Add(String.Format("Number to create : {0}", numQuantity.Value))
        Options.Add(String.Format("Ref IDs : {0}{1} onwards", txtRefIDPrefix.Text, numFirstNo.Value))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If cbxResourceType.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a resource type", "Resource Batch")
            Return False
        End If
        Dim Quantity As Integer = CInt(numQuantity.Value)
        If Quantity < 1 Then
            CoreFunctions.ShowErrorMessage("Please enter the number of resources to create", "Resource Batch")
            Return False
        End If

        Dim FirstNo As Integer = CInt(numFirstNo.Value)
        Using db As New Resource(Common.ConnectionKey)
            ' Every reference is checked before any resource is saved.
            For i As Integer = 0 To Quantity - 1
                Dim RefID As String = txtRefIDPrefix.Text.Trim & (FirstNo + i).ToString
                If db.GetResourceByRefID_SerialNo("", RefID) IsNot Nothing Then
                    CoreFunctions.ShowErrorMessage(String.Format("A resource with Ref ID {0} already exists", RefID), "Resource Batch")
                    Return False
                End If
            Next

            setProgressMaximum(Quantity)
            For i As Integer = 0 To Quantity - 1
                Dim tblResource As New tblResource
                tblResource.ResourceType = CType(cbxResourceType.Value, Guid)
                tblResource.RefID = txtRefIDPrefix.Text.Trim & (FirstNo + i).ToString
                tblResource.Make = txtMake.Text
                tblResource.Model = txtModel.Text
                tblResource.PurchaseDate = CDate(dtpPurchaseDate.Value).Date
                tblResource.ResourceStatus = tblResource.ResourceStatusTypes.Available
                setStatusText(String.Format("Creating resource {0}/{1}", i + 1, Quantity))
                setProgressValue(i + 1)
                db.UpdateResource(UpdateContext, tblResource)
            Next
        End Using

        setStatusText("Process Complete")
        CoreFunctions.ShowMessage(String.Format("{0} resources created", Quantity), "Resource Batch")
        Return True
    End Function

End Class
