' Builds and sends text messages, either to one number passed in by a caller or to many numbers
' pulled from the rows of a DataView. Each Display overload fills the form and selects the
' "Single" or "Multiple" tab, and the SendSMS tool later reads that tab to choose its sending
' path. In the multiple case, recipients come from a CommunicationInfo mapping or from a column
' the wizard picks, and each becomes an SMSTo bound to the grid. Grid events and the toolbar
' change the Required and isValid flags, and only rows with both flags set are sent. Load checks
' for a connection and a customer number before any sending.
Imports System.ComponentModel
Public Class frmSendSMS

    Private m_SQLSchemaInfo As DataTable
    Private CommunicationInfo As CommunicationInfo
    ''' <summary>
    ''' Ordinal of the DataView column that holds the phone number; read only when no
    ''' CommunicationInfo mapping is used.
    ''' </summary>
    Private SelectedColOrdinal As Integer = 0
    ''' <summary>
    ''' True when recipients are read through a CommunicationInfo column mapping, false when they
    ''' are read through the wizard's chosen column and identify fields.
    ''' </summary>
    Private UseCommInfo As Boolean
    Private SMSList As New List(Of ddSMSLog)
    ''' <summary>
    ''' Column ordinals whose values are joined with spaces to form each recipient's display name
    ''' when no CommunicationInfo mapping is used.
    ''' </summary>
    Private IdentifyFields As List(Of Integer)



    ''' <summary>
    ''' One grid row per recipient; Required is the user's tick for sending and isValid is the
    ''' result of IsTelNoValid on SMSNo.
    ''' </summary>
    Protected Friend Class SMSTo

#Region " Public Properties "
        Public Property Required As Boolean
        Public Property SMSName As String
        Public Property SMSNo As String
        Public Property isValid As Boolean
        Public Property OriginatingContactID As Guid?
        Public Property RecipientID As Guid
#End Region

    End Class

    ''' <summary>
    ''' Bound to dgSMS, so adding to or removing from this list is what the grid shows.
    ''' </summary>
    Private SMSToList As BindingList(Of SMSTo)

    ''' <summary>
    ''' Contact and recipient ids given to the single-number Display, sent with that one message.
    ''' </summary>
    Private SingleContactID As Guid?
    Private SingleRecipientID As Guid

    Public Sub New()

        InitializeComponent()

        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32
        Me.Icon = StyleManager.Icon

    End Sub

    Protected Friend Overrides Sub SetFunctionKey()

        Me.m_FunctionKey = "SendTextMessage"

    End Sub

    ''' <summary>
    ''' Sets up the single-recipient view: the select-all group and the add and delete tools are
    ''' hidden because there is no list to manage.
    ''' </summary>
    Public Sub Display(AllowPurchase As Boolean, smsName As String, smsNo As String, smsMessage As String, ContactID As Guid?, RecipientID As Guid)

        Me.tbManager.Tools.Item("SMSManagement").SharedProps.Enabled = AllowPurchase
        Me.tbManager.Ribbon.Tabs(0).Groups("Select").Visible = False
        ' Spaces are removed so a number such as "0412 345 678" is stored as "0412345678" and
        ' passes the numeric check at send time.
        smsNo = smsNo.Replace(" ", "")

        Me.tbManager.Tools.Item("AddNumber").SharedProps.Visible = False
        Me.tbManager.Tools.Item("DeleteNumber").SharedProps.Visible = False

        ' With no name, the name box and its label are hidden and the phone number fields move up
        ' into their place.
        If smsName = "" Then
            Me.txtName.Visible = False
            Me.lblName.Visible = False
            Me.txtTelNo.Top = Me.txtName.Top
            Me.lblTelNo.Top = Me.lblName.Top
        Else
            Me.txtName.Text = smsName
        End If
        Me.txtTelNo.Text = smsNo
        Me.txtMessage.Text = smsMessage
        ' Selecting this tab is what makes the SendSMS tool and the Shown handler take their
        ' single-number branches.
        Me.tcSMS.Tabs.Item("Single").Selected = True
        Me.SingleContactID = ContactID
        Me.SingleRecipientID = RecipientID

        Me.txtReplyEmail.Visible = False
        Me.lblReplyEmail.Visible = False

        MyBase.Show()

    End Sub

    ''' <summary>
    ''' Builds the recipient list for the multiple view from a DataView, choosing how phone numbers
    ''' and names are read before filling the grid.
    ''' </summary>
    Public Sub Display(AllowPurchase As Boolean, dataView As DataView, SQLSchemaInfo As DataTable, CommunicationInfoList As List(Of CommunicationInfo))

        Dim i As Integer

        Me.tbManager.Tools.Item("SMSManagement").SharedProps.Enabled = AllowPurchase
        Me.SMSToList = New BindingList(Of SMSTo)

        Me.CommunicationInfoList = CommunicationInfoList

        Me.tcSMS.Tabs.Item("Multiple").Selected = True

        Dim SMSListDataTable As New DataTable
        SMSListDataTable.Columns.Add(New DataColumn("Description"))
        SMSListDataTable.Columns.Add(New DataColumn("CommInfoIdx", GetType(Integer)))

        ' Without the dashboard assembly no CommunicationInfo list is built here, so the wizard
        ' must supply a column instead.
        If Common.DashboardBaseAssembly Is Nothing Then
            UseCommInfo = False
        Else
            UseCommInfo = True

            i = 0

            ' When the caller gives no list, one is assembled from each distinct BaseTableName in
            ' the schema, asking first the dashboard and then the plugin definition for mappings.
            If CommunicationInfoList Is Nothing Then

                'Create a list of the unique rows in the schema info
                Dim BaseTable As DataRow
                Dim TableList As New List(Of String)
                For Each BaseTable In SQLSchemaInfo.Rows
                    ' Rows with a null BaseTableName are skipped, and each table name enters
                    ' TableList once even if many schema columns share it.
                    If Not BaseTable.Item("BaseTableName") Is DBNull.Value Then
                        If Not TableList.Contains(BaseTable.Item("BaseTableName")) Then
                            TableList.Add(BaseTable.Item("BaseTableName"))
                        End If
                    End If
                Next

                CommunicationInfoList = New List(Of CommunicationInfo)
                For Each TableName As String In TableList

                    'Check if we have any Communication Info from the Contacts Module
                    Dim CommInfo As Object = Common.DashboardBaseAssembly.CreateInstance("Tortenix.Dashboard.DashboardCommunicationInfo")
                    Dim CommInfoTest As List(Of CommunicationInfo) = CommInfo.GetCommunicationInfo(TableName)
                    If Not CommInfoTest Is Nothing Then
                        For Each ci As CommunicationInfo In CommInfoTest
                            'Not Include invalid SMS & EMAIL maintenance
                            If ci.SMSNo <> "" Then
                                CommunicationInfoList.Add(ci)
                                SMSListDataTable.Rows.Add(ci.Description, i)
                                i += 1
                            End If
                        Next
                    End If

                    'Check if we have any plugin COMMUNICATION INFO for this table
                    CommInfoTest = Common.PluginDefinition.GetCommunicationInfo(TableName)
                    If Not CommInfoTest Is Nothing Then
                        For Each ci As CommunicationInfo In CommInfoTest
                            'Not Include invalid SMS & EMAIL maintenance
                            If ci.SMSNo <> "" Then
                                CommunicationInfoList.Add(ci)
                                SMSListDataTable.Rows.Add(ci.Description, i)
                                i += 1
                            End If
                        Next
                    End If

                Next

            Else

                ' Here i grows for every item, skipped or not, so a CommInfoIdx still points at
                ' the right position in the caller's list even when entries without an SMSNo are
                ' left out of the table.
                For Each ci As CommunicationInfo In CommunicationInfoList
                    If ci.SMSNo <> "" Then
                        SMSListDataTable.Rows.Add(ci.Description, i)
                    End If
                    i += 1
                Next
            End If
        End If

        ' A count of exactly one takes that mapping without asking; zero, more than one, or no
        ' list at all opens the wizard.
        Select Case If(CommunicationInfoList Is Nothing, 0, CommunicationInfoList.Count)
            Case 1
                Me.CommunicationInfo = CommunicationInfoList(0)
            Case Else
                Dim f As New frmSendSMSWizard
                ' The wizard returns either a mapping index or a column ordinal plus identify
                ' fields; any result other than OK closes the form and abandons the setup.
                Dim result As DialogResult = f.SelectSMSAddresses(SMSListDataTable, SQLSchemaInfo)
                Select Case result
                    Case Windows.Forms.DialogResult.OK
                        UseCommInfo = f.UseCommInfo
                        If UseCommInfo Then
                            Me.CommunicationInfo = CommunicationInfoList(f.CommInfoIndex)
                        Else
                            SelectedColOrdinal = f.ColumnOrdinal
                            IdentifyFields = f.IdentifyFields
                        End If
                    Case Else
                        Me.Close()
                        Exit Sub
                End Select
        End Select

        ' The view is sorted by the name columns before rows are read, so a mapping with LastName
        ' "Surname" and FirstName "Given" gives the sort "Surname,Given" and the grid lists people
        ' in that order.
        If UseCommInfo Then
            If Me.CommunicationInfo.LastName <> "" And Me.CommunicationInfo.FirstName <> "" Then
                If dataView.Table.Columns.Contains(Me.CommunicationInfo.LastName) AndAlso _
                    dataView.Table.Columns.Contains(Me.CommunicationInfo.FirstName) Then
                    dataView.Sort = Me.CommunicationInfo.LastName & "," & Me.CommunicationInfo.FirstName
                End If
            ElseIf Me.CommunicationInfo.LastName <> "" Then
                If dataView.Table.Columns.Contains(Me.CommunicationInfo.LastName) Then
                    dataView.Sort = Me.CommunicationInfo.LastName
                End If
            ElseIf Me.CommunicationInfo.BusinessName <> "" Then
                If dataView.Table.Columns.Contains(Me.CommunicationInfo.BusinessName) Then
                    dataView.Sort = Me.CommunicationInfo.BusinessName
                End If
            End If
            ' Each row that throws while being read, for example on a null value that cannot
            ' become a string or Guid, is left out of the list without a message.
            For Each dr As DataRowView In dataView
                If Not IsDBNull(Me.CommunicationInfo.SMSNo) Then
                    Try
                        Dim TelNo As String
                        Dim Name As String

                        TelNo = dr(Me.CommunicationInfo.SMSNo)
                        TelNo = TelNo.Replace(" ", "")

                        Name = ""
                        ' The name uses the same precedence as the sort: first and last name
                        ' together, else last name, else business name, else empty.
                        If Me.CommunicationInfo.LastName <> "" And Me.CommunicationInfo.FirstName <> "" Then
                            If dataView.Table.Columns.Contains(Me.CommunicationInfo.LastName) AndAlso _
                            dataView.Table.Columns.Contains(Me.CommunicationInfo.FirstName) Then
                                Name = dr(Me.CommunicationInfo.FirstName) & " " & dr(Me.CommunicationInfo.LastName)
                            End If
                        ElseIf Me.CommunicationInfo.LastName <> "" Then
                            If dataView.Table.Columns.Contains(Me.CommunicationInfo.LastName) Then
                                Name = dr(Me.CommunicationInfo.LastName)
                            End If
                        ElseIf Me.CommunicationInfo.BusinessName <> "" Then
                            If dataView.Table.Columns.Contains(Me.CommunicationInfo.BusinessName) Then
                                Name = dr(Me.CommunicationInfo.BusinessName)
                            End If
                        End If

                        Dim item As New SMSTo()
                        item.Required = True

                        item.OriginatingContactID = dr(Me.CommunicationInfo.OriginatingContactIDColumn)
                        ' With no recipient id column the RecipientID stays empty.
                        If Me.CommunicationInfo.RecipientIDColumn = "" Then
                            item.RecipientID = Nothing
                        Else
                            item.RecipientID = dr(Me.CommunicationInfo.RecipientIDColumn)
                        End If
                        item.SMSNo = TelNo
                        item.SMSName = Name
                        ' Every row starts as Required; isValid decides the row colour and whether
                        ' it is sent.
                        item.isValid = IsTelNoValid(TelNo)

                        Me.SMSToList.Add(item)

                    Catch ex As Exception

                    End Try
                End If
            Next
        Else
            ' Rows whose chosen phone column is null are skipped before any conversion is tried.
            For Each dr As DataRowView In dataView
                If Not IsDBNull(dr.Item(dataView.Table.Columns.Item(SelectedColOrdinal).ColumnName)) Then
                    Try
                        Dim TelNo As String
                        Dim Name As String

                        TelNo = dr(dataView.Table.Columns.Item(SelectedColOrdinal).ColumnName)
                        TelNo = TelNo.Replace(" ", "")

                        Name = ""
                        ' Name parts follow the order of IdentifyFields; with ordinals pointing at
                        ' "Smith" and "John" the name becomes "Smith John". A field that fails is
                        ' skipped but may leave a trailing space.
                        For Each f As Integer In Me.IdentifyFields
                            Try
                                If Name <> "" Then
                                    Name = Name & " "
                                End If
                                Name = Name & dr(dataView.Table.Columns.Item(f).ColumnName)
                            Catch ex As Exception
                                'Hide error...
                            End Try
                        Next

                        Dim item As New SMSTo()
                        item.Required = True
                        item.RecipientID = Nothing
                        item.SMSNo = TelNo
                        item.SMSName = Name
                        item.isValid = IsTelNoValid(TelNo)

                        Me.SMSToList.Add(item)

                    Catch ex As Exception

                    End Try
                End If
            Next
        End If

        ' Binding happens only after the list is full; the id and isValid columns are hidden
        ' because they drive sending and colouring rather than editing.
        Me.dgSMS.DataSource = Me.SMSToList
        Me.dgSMS.DataBind()

        Me.dgSMS.DisplayLayout.Bands(0).Columns("OriginatingContactID").Hidden = True
        Me.dgSMS.DisplayLayout.Bands(0).Columns("RecipientID").Hidden = True
        Me.dgSMS.DisplayLayout.Bands(0).Columns("isValid").Hidden = True
        Me.dgSMS.DisplayLayout.Bands(0).Columns("SMSName").Width = 200
        Me.dgSMS.DisplayLayout.Bands(0).Columns("SMSName").Header.Caption = "SMS Name"
        Me.dgSMS.DisplayLayout.Bands(0).Columns("SMSNo").Header.Caption = "SMS No."

        'Set the reply email 
        If Common.curSMTPSettings IsNot Nothing Then
            If Common.curSMTPSettings.SMTPUserEmail <> "" Then
                Me.txtReplyEmail.Text = Common.curSMTPSettings.SMTPUserEmail
                Me.txtReplyEmail.Visible = True
                Me.lblReplyEmail.Visible = True
            Else
                Me.txtReplyEmail.Visible = False
                Me.lblReplyEmail.Visible = False
            End If
        Else
            Me.txtReplyEmail.Visible = False
            Me.lblReplyEmail.Visible = False
        End If

        'Call the main show routine in the base form.
        MyBase.Show()

    End Sub

    ''' <summary>
    ''' A number is valid only if it is not blank and IsNumeric accepts it; "" and "12AB" both
    ''' return false.
    ''' </summary>
    Private Function IsTelNoValid(ByVal smsNo As String) As Boolean

        If smsNo.Trim = "" Then
            'Deliberately no message
            Return False
        End If
        If Not IsNumeric(smsNo) Then
            'Deliberately no message
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Dispatches the ribbon tools; send, select and clear all act on SMSToList or on the
    ''' single-number fields depending on the selected tab.
    ''' </summary>
    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        Select Case e.Tool.Key
            Case "AddNumber"

                'This is only opperable in retricted situations
                Dim item As New SMSTo()
                item.Required = True
                item.RecipientID = Nothing
                item.SMSNo = ""
                item.SMSNo = ""
                Me.SMSToList.Add(item)

            Case "DeleteNumber"

                'This is only opperable in retricted situations
                Try
                    ' With no active row the cast or removal throws and the click does nothing.
                    Me.SMSToList.Remove(CType(Me.dgSMS.ActiveRow.ListObject, SMSTo))
                Catch ex As Exception
                    'Deliberately hide any errors
                End Try


            Case "SendSMS"
                Dim message As String = Me.txtMessage.Text.Replace("&", "and")
                ' The single path checks the connection again at send time, and a missing
                ' connection closes the form without sending.
                If Me.tcSMS.Tabs.Item("Single").Selected Then

                    Dim err As String
                    Dim tel As String
                    Try


                        Dim s As String = ""
                        Dim t As String = ""
                        If Not CoreFunctions.IsConnectionAvailable(s, t) Then
                            CoreFunctions.ShowMessage("An active Internet Connection is not available - Please Try Again Later", "Send SMS")
                            Me.Close()
                            Exit Sub
                        End If

                        err = ""
                        tel = Me.txtTelNo.Text.Replace(" ", "")
                        ' The number is checked after removing spaces; the form closes only when
                        ' sending succeeds, so a failure leaves the user able to correct and
                        ' retry.
                        If Me.IsTelNoValid(tel) Then
                            Dim sendSMStructList As New List(Of SMS.SendSMSStruct)
                            sendSMStructList.Add(New SMS.SendSMSStruct With {.LocalMessageId = Guid.NewGuid,
                                .OriginatingContactID = Me.SingleContactID,
                                .RecipientID = Me.SingleRecipientID,
                                .TelNo = tel})

                            If SMS.SendSMS(sendSMStructList, txtMessage.Text, Me.txtReplyEmail.Text, err) Then
                                Me.Close()
                            Else
                                CoreFunctions.ShowErrorMessage(err, "Send Message")
                            End If
                        Else
                            CoreFunctions.ShowErrorMessage("Invalid SMS Number", "Send Message")
                        End If

                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage("Messages Failed to be Sent - " & ex.Message, "Send Message")
                    End Try

                Else

                    Dim emailErrList As New List(Of String)
                    Dim emailRecipientList As New List(Of Guid)
                    Dim sendSMStructList As New List(Of SMS.SendSMSStruct)
                    ' Only rows that are both ticked and valid are sent, each under a fresh local
                    ' message id.
                    For Each smsItem As SMSTo In Me.SMSToList
                        If smsItem.isValid And smsItem.Required Then
                            sendSMStructList.Add(New SMS.SendSMSStruct With {.LocalMessageId = Guid.NewGuid,
                                    .OriginatingContactID = smsItem.OriginatingContactID,
                                    .RecipientID = smsItem.RecipientID,
                                    .TelNo = smsItem.SMSNo})
                        End If
                    Next

                    Try
                        Dim err As String = ""
                        ' On success the text returned in err is shown as an ordinary message; in
                        ' both outcomes the form closes afterwards.
                        If SMS.SendSMS(sendSMStructList, Me.txtMessage.Text, Me.txtReplyEmail.Text, err) Then
                            CoreFunctions.ShowMessage(err, "Send Messages")
                        Else
                            CoreFunctions.ShowErrorMessage(err, "Send Messages")
                        End If
                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage("Messages Failed to be Sent - " & ex.Message, "Send Messages")
                    End Try

                    Me.Close()

                End If

            Case "Close"
                Me.Close()

            ' Opens the management form; this tool is enabled only when Display was called with
            ' AllowPurchase true.
            Case "SMSManagement"
                Dim smsM As New frmSMSManagement
                smsM.Display()


            ' SMSTo raises no change events, so the grid is rebound to show the new tick states.
            Case "SelectAll"
                For Each item As SMSTo In Me.SMSToList
                    item.Required = True
                Next
                Me.dgSMS.DataBind()

            Case "ClearAll"
                For Each item As SMSTo In Me.SMSToList
                    item.Required = False
                Next
                Me.dgSMS.DataBind()

        End Select

    End Sub

    ''' <summary>
    ''' Edits to a row recompute its validity and recolour it green or red.
    ''' </summary>
    Private Sub dgSMS_AfterRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles dgSMS.AfterRowUpdate

        Dim tel As SMSTo = e.Row.ListObject

        tel.isValid = IsTelNoValid(tel.SMSNo)

        If tel.isValid Then
            e.Row.Appearance.ForeColor = StyleManager.ForeColourGreen
        Else
            e.Row.Appearance.ForeColor = StyleManager.ForeColourRed
        End If

    End Sub

    ''' <summary>
    ''' Colours each row as it is bound, using the isValid value set when the list was built.
    ''' </summary>
    Private Sub dgSMS_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgSMS.InitializeRow

        Dim tel As SMSTo = e.Row.ListObject

        If tel.isValid Then
            e.Row.Appearance.ForeColor = StyleManager.ForeColourGreen
        Else
            e.Row.Appearance.ForeColor = StyleManager.ForeColourRed
        End If

    End Sub


    ''' <summary>
    ''' Runs when Display calls Show; without a connection or with a customer number of zero the
    ''' form closes before the user can send.
    ''' </summary>
    Private Sub frmSendSMS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim errMessage As String = ""
        Dim errType As String = ""
        If Not CoreFunctions.IsConnectionAvailable(errMessage, errType) Then
            CoreFunctions.ShowMessage("An active Internet Connection is not available - Please Try Again Later", "Send SMS")
            Me.Close()
        ElseIf Tortenix.Connector.ConnectorSharedData.curConnection.TortenixCustomerNo = 0 Then

            CoreFunctions.ShowMessage("Only registered users with a valid product license can send Text Messages", "Send SMS")
            Me.Close()

        End If

    End Sub

    Private Sub txtMessage_TextChanged(sender As Object, e As EventArgs) Handles txtMessage.TextChanged
        ' Shows the message length as it is typed, for example "160 Characters".
        lblCharCnt.Text = Me.txtMessage.Text.Length & " Characters"
    End Sub

    Private CommunicationInfoList As List(Of CommunicationInfo)

    ''' <summary>
    ''' Focus goes to the message in the multiple view; in the single view it goes to the number
    ''' only when none was supplied.
    ''' </summary>
    Private Sub frmSendSMS_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        If Me.tcSMS.Tabs.Item("Multiple").Selected Then
            Me.txtMessage.Focus()
        Else
            If Me.txtTelNo.Text = "" Then
                Me.txtTelNo.Focus()
            Else
                Me.txtMessage.Focus()
            End If
        End If

    End Sub

End Class
