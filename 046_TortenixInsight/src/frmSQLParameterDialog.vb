''' <summary>
''' Modal dialog for entering SQL parameter values, with the controls built at run time in a
''' two-column table layout. Each Define method adds one row at index ParameterCnt: column 0 holds a
''' caption label, or a check box for optional parameters, and column 1 holds the input control
''' (drop-down, text box, date editor or check box). Control names are a type prefix plus the
''' parameter name without its first character. An optional check box's Tag holds its input's name,
''' so ChkBox_CheckedChanged can find that input and enable or disable it, and OK and Cancel set the
''' result that Display returns.
''' </summary>
Public Class frmSQLParameterDialog
    Inherits Tortenix.CoreV4.frmBase

#Region " Private Attributes "

    ''' <summary>
    ''' Supplies the ConnectionString that DefineDropDown uses to run each drop-down's lookup query.
    ''' </summary>
    Private m_Connection As Tortenix.Connector.Connection
    Private m_SQLCommand As SqlClient.SqlCommand

    ' Counters
    Private ParameterCnt As Integer
#End Region

#Region " Constructor "

    ''' <summary>
    ''' Gives the base form the function key that identifies this dialog.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "InsightSQLParameterDialog"
    End Sub

    Public Sub New()

        InitializeComponent()
        ' Takes its icon from the shared style manager.
        Me.Icon = CoreV4.StyleManager.Icon
    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Shows the form modally and returns the DialogResult set by the OK or Cancel handler, or
    ''' Cancel if the form is closed any other way.
    ''' </summary>
    Public Overloads Function Display(Connection As Tortenix.Connector.Connection, SQLCommand As SqlClient.SqlCommand) As DialogResult

        Return Me.ShowDialog

    End Function

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Runs Parameter.SQL and binds the result, with column 0 as the hidden value and column 1 as
    ''' the shown text, so the query must return at least two columns. On a load error it shows a
    ''' message, adds no controls and returns False; otherwise it returns True.
    ''' </summary>
    Private Function DefineDropDown(Parameter As Parameter) As Boolean
        ' ========================================================================================================
        ' Description:
        '   Defines a comborbox as the input form for the Parameter
        ' Parameters: Parameter
        ' 
        '   Distinct list of SQL queries and the substitution relationship.
        ' Return: Boolean
        ' ========================================================================================================
        Dim ds_params As New DataSet
        Dim da_param As SqlClient.SqlDataAdapter
        Dim lbl_caption As Infragistics.Win.Misc.UltraLabel
        Dim chk_optional As Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Dim cbx_data As New Infragistics.Win.UltraWinGrid.UltraCombo

        cbx_data.Width = 300
        ' Mid from position 2 drops the first character, e.g. "@Region" gives "cbxRegion".
        cbx_data.Name = "cbx" & Mid(Parameter.ParameterName, 2)

        ds_params = New DataSet

        da_param = New SqlClient.SqlDataAdapter(Parameter.SQL, m_Connection.ConnectionString)

        Try

            da_param.Fill(ds_params)

        Catch ex As Exception

            CoreV4.CoreFunctions.ShowErrorMessage("Problem defining Parameter input form for Parameter " & Parameter.ParameterName & " - " & ex.Message, "Define Parameter Input")

            Return False

        End Try

        cbx_data.DataSource = ds_params.Tables(0)
        cbx_data.ValueMember = ds_params.Tables(0).Columns(0).ColumnName
        cbx_data.DisplayMember = ds_params.Tables(0).Columns(1).ColumnName

        cbx_data.DisplayLayout.Bands(0).Columns(0).Hidden = True
        cbx_data.DisplayLayout.Bands(0).Columns(1).Width = 300
        cbx_data.DisplayLayout.Bands(0).ColHeadersVisible = False

        ' An empty result leaves no row to select, so the combo is disabled and shows "(No
        ' Items)"; otherwise the first row is preselected.
        If ds_params.Tables(0).Rows.Count <> 0 Then
            cbx_data.SelectedRow = cbx_data.Rows(0)
            cbx_data.Enabled = True
        Else
            cbx_data.Enabled = False
            cbx_data.Text = "(No Items)"
        End If

        If Parameter.OptionalParameter Then

            chk_optional = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
            chk_optional.Name = "chk" & Mid(Parameter.ParameterName, 2)
            chk_optional.BackColor = System.Drawing.Color.Transparent
            chk_optional.Text = Parameter.Title
            chk_optional.CheckAlign = ContentAlignment.MiddleRight
            ' Optional parameters start included, so the input starts enabled; the Tag is the
            ' input's Name, which ChkBox_CheckedChanged uses to look it up.
            chk_optional.Checked = True
            chk_optional.Tag = "cbx" & Mid(Parameter.ParameterName, 2)
            chk_optional.Anchor = AnchorStyles.Left
            AddHandler chk_optional.CheckedChanged, AddressOf ChkBox_CheckedChanged

            tpnlParameters.Controls.Add(chk_optional, 0, ParameterCnt)

        Else

            lbl_caption = New Infragistics.Win.Misc.UltraLabel
            lbl_caption.Name = "lbl" & Mid(Parameter.ParameterName, 2)
            lbl_caption.Text = Parameter.Title
            lbl_caption.BackColor = System.Drawing.Color.Transparent
            lbl_caption.Anchor = AnchorStyles.Left

            tpnlParameters.Controls.Add(lbl_caption, 0, ParameterCnt)

        End If

        tpnlParameters.Controls.Add(cbx_data, 1, ParameterCnt)

        Return True

    End Function

    ''' <summary>
    ''' Same row layout as DefineDropDown, with a text editor 100 wide named "txt" plus the trimmed
    ''' parameter name.
    ''' </summary>
    Private Sub DefineTextBox(Parameter As Parameter)

        Dim lbl_caption As Infragistics.Win.Misc.UltraLabel
        Dim chk_optional As Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Dim txt_input As New Infragistics.Win.UltraWinEditors.UltraTextEditor

        txt_input.Width = 100
        txt_input.Name = "txt" & Mid(Parameter.ParameterName, 2)

        If Parameter.OptionalParameter Then

            chk_optional = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
            chk_optional.Name = "chk" & Mid(Parameter.ParameterName, 2)
            chk_optional.BackColor = System.Drawing.Color.Transparent
            chk_optional.Text = Parameter.Title
            chk_optional.CheckAlign = ContentAlignment.MiddleRight
            chk_optional.Checked = True
            chk_optional.Tag = "txt" & Mid(Parameter.ParameterName, 2)
            chk_optional.Anchor = AnchorStyles.Left
            AddHandler chk_optional.CheckedChanged, AddressOf ChkBox_CheckedChanged

            tpnlParameters.Controls.Add(chk_optional, 0, ParameterCnt)

        Else

            lbl_caption = New Infragistics.Win.Misc.UltraLabel
            lbl_caption.Name = "lbl" & Mid(Parameter.ParameterName, 2)
            lbl_caption.Text = Parameter.Title
            lbl_caption.BackColor = System.Drawing.Color.Transparent
            lbl_caption.Anchor = AnchorStyles.Left

            tpnlParameters.Controls.Add(lbl_caption, 0, ParameterCnt)

        End If

        tpnlParameters.Controls.Add(txt_input, 1, ParameterCnt)

    End Sub

    ''' <summary>
    ''' Same layout again with a date editor under the "dtp" prefix; its check box Tag must match
    ''' that name exactly.
    ''' </summary>
    Private Sub DefineDate(Parameter As Parameter)

        Dim lbl_caption As Infragistics.Win.Misc.UltraLabel
        Dim chk_optional As Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Dim dtp_input As New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor

        dtp_input.Width = 100
        dtp_input.Name = "dtp" & Mid(Parameter.ParameterName, 2)

        If Parameter.OptionalParameter Then

            chk_optional = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
            chk_optional.Name = "chk" & Mid(Parameter.ParameterName, 2)
            chk_optional.BackColor = System.Drawing.Color.Transparent
            chk_optional.Text = Parameter.Title
            chk_optional.CheckAlign = ContentAlignment.MiddleRight
            chk_optional.Checked = True
            chk_optional.Tag = "dtp" & Mid(Parameter.ParameterName, 2)
            chk_optional.Anchor = AnchorStyles.Left
            AddHandler chk_optional.CheckedChanged, AddressOf ChkBox_CheckedChanged

            tpnlParameters.Controls.Add(chk_optional, 0, ParameterCnt)

        Else

            lbl_caption = New Infragistics.Win.Misc.UltraLabel
            lbl_caption.Name = "lbl" & Mid(Parameter.ParameterName, 2)
            lbl_caption.Text = Parameter.Title
            lbl_caption.BackColor = System.Drawing.Color.Transparent
            lbl_caption.Anchor = AnchorStyles.Left

            tpnlParameters.Controls.Add(lbl_caption, 0, ParameterCnt)

        End If

        tpnlParameters.Controls.Add(dtp_input, 1, ParameterCnt)

    End Sub

    ''' <summary>
    ''' A boolean parameter gets no caption or optional toggle: only column 1 is filled, and the
    ''' parameter title becomes the check box text.
    ''' </summary>
    Private Sub DefineCheckBox(Parameter As Parameter)

        Dim chk_input As New Infragistics.Win.UltraWinEditors.UltraCheckEditor

        chk_input.Width = 200
        chk_input.Name = "chk" & Mid(Parameter.ParameterName, 2)
        chk_input.Text = Parameter.Title
        chk_input.Anchor = AnchorStyles.Left

        tpnlParameters.Controls.Add(chk_input, 1, ParameterCnt)

    End Sub

    ''' <summary>
    ''' Relies on the sender's Tag being the exact Name of a control already in tpnlParameters,
    ''' since Controls.Item finds it by that key. Unchecking disables the input but does not clear
    ''' its value.
    ''' </summary>
    Private Sub ChkBox_CheckedChanged(sender As Object, e As EventArgs)
        ' ========================================================================================================
        ' Description:  Enable and disable the controls on the parameter box
        ' ========================================================================================================
        If CType(sender, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked = True Then
            tpnlParameters.Controls.Item(sender.tag).Enabled = True
        Else
            tpnlParameters.Controls.Item(sender.tag).Enabled = False
        End If
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click

        ' Setting DialogResult before Close is what gives Display its return value.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

End Class
