Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.CoreV4.ExceptionHandling
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Insight

Public Class frmActivityGroup

#Region " Windows Form Designer generated code "

    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "ActivityGroup"

    End Sub

#End Region

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ComboLookup.LookupActivityType(cbxActivityType)
        ComboLookup.LookupVatCode(cbxVATCode)
        ComboLookup.LookupActivityClassification(cbxActivityClassification)

        Me.DefineCommunicationAndExtractMenuItems("{ActivityGroupDsc}", "Activity Groups", CoreV4.Common.PluginDefinition.GetCommunicationInfo("tblActivityGroup"))

        ' Add a security customisation for the Activity Group Analysis Report
        Me.AddPrintMenuItem("PrintActivityAnalysis", "Print Activity Analysis", "Print an Activity Analysis for the currently selected Activity Group", "Print", New frmRecordCardBase.dgetReportParameters(AddressOf getReportParameters), True)

        If Not ParameterEducation.tblParameterEducation(ConnectionKey).UseActivityClassifications Then
            lblActivityClassification.Visible = False
            cbxActivityClassification.Visible = False
        End If

        ActiveControl = txtActivityGroupDsc

    End Sub

    Private Function getReportParameters(ByVal FunctionKey As String, ByVal Arguments As System.Collections.Generic.List(Of Object)) As Boolean

        Select Case FunctionKey

            Case "PrintActivityAnalysis"

                ' Arguments are the group key followed by the literal "AG". Returning False for
                ' any other key tells the caller there are no parameters.
                Arguments.Add(tblActivityGroup.ActivityGroup)
                Arguments.Add("AG")
                Return True

        End Select

        Return False

    End Function

    Private tblActivityGroup As tblActivityGroup

    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        Me.CurDisplayType = DisplayType

        'Work out whether the object is to be Added new or edited.
        If ID = Guid.Empty Then

            'Create a new object
            tblActivityGroup = New tblActivityGroup

            Exists = False

            ' Allow the Activity Group combo to be editable for a new record
            PadlockExtender1.SetEnablePadlock(txtActivityGroupDsc, EnableType.Always)


        Else

            Try

                'get the current record of the view. In each case of populate (select) when it is 
                'called: from open(), from set bookmark - the record number is passed, and the appropriate 
                'record in the views table is selected by being made the current record of the view.
                Me.SyncLookupView(ID)

                'Retrieve the details of the ActivityGroup.
                Using objActivityGroup As New ActivityGroup(Tortenix.CoreV4.Common.ConnectionKey)
                    tblActivityGroup = objActivityGroup.GetActivityGroup(ID)
                End Using

                ' Disallow editing of the Group Code for existing record
                PadlockExtender1.SetEnablePadlock(txtActivityGroupDsc, EnableType.ViewOnly)

                Exists = True

            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Activity Group")
                ' On a load error, Guid.Empty is returned after the message, and no record is
                ' displayed.
                Return Guid.Empty
            End Try

        End If

        ' A lookup that returns nothing is treated as a new record.
        If tblActivityGroup Is Nothing Then
            tblActivityGroup = New tblActivityGroup
            Exists = False
        End If

        ' This check runs for new and existing records alike when classifications are enabled
        ' by the education parameter. It returns Guid.Empty, as a load failure does.
        If ParameterEducation.tblParameterEducation(ConnectionKey).UseActivityClassifications AndAlso cbxActivityClassification.Rows.Count = 0 Then

            CoreFunctions.ShowErrorMessage("Please define 1 or more Activity Classifications before adding Activity Groups", "Activity Group")
            Return Guid.Empty

        End If

        ' For a new record, the returned ID is the new object's key, not the empty Guid passed in.
        ID = tblActivityGroup.ActivityGroup

        If Exists = False Then

            ' Defaults apply only when the lists have rows. The classification default takes the
            ' first row's first cell, which must hold a Guid.
            If cbxActivityType.Rows.Count <> 0 Then
                tblActivityGroup.ActivityType = "A"
            End If

            If cbxActivityClassification.Rows.Count <> 0 Then
                tblActivityGroup.ActivityClassification = CType(cbxActivityClassification.Rows(0).Cells(0).Value, Guid)
            End If

            rdoContactTime.Checked = True

        End If

        Me.RecordCardDTO = tblActivityGroup

        'Display the activity group details on the form.
        DisplayData()

        'Add the handlers for controls on the form.
        AddHandlers()

        Return ID

    End Function

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Modified = True
    End Sub

    Public Overrides Function ValidateData() As String

        Using objActivityGroup As New ActivityGroup(Tortenix.CoreV4.Common.ConnectionKey)

            Return objActivityGroup.VaidateActivityGroup(tblActivityGroup)

        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Dim addedLookup As dtoActivityGroupLookup = Nothing

        Try

            '=======================================================================
            ' Refresh the LookUp Table that is being used to Populate the Treeview
            '=======================================================================
            If CurDisplayType = formDisplayType.Edit Then
                ' The lookup list is refreshed only in Edit mode and not for a record marked
                ' deleted. This happens before the save below, using the values already copied
                ' into the object.
                If tblActivityGroup.ChangeTracker.State <> ObjectState.Deleted Then
                    Dim dtoLookup As dtoActivityGroupLookup

                    ' An existing record reuses the lookup item at the current position. A new
                    ' record gets a fresh item appended to the view.
                    If Exists = True Then
                        ' Populate the Lookup Data Transfer Object for ListView Transfer - just after updating the object
                        dtoLookup = CType(LKbm.Current, dtoActivityGroupLookup)
                    Else
                        ' Create a New Lookup Transfer Object 
                        dtoLookup = New dtoActivityGroupLookup
                        ' Create A New ListviewItem - and add it to the lookup Transfer Object array List
                        LKView.Add(dtoLookup)
                        addedLookup = dtoLookup

                    End If
                    ' Populate the Lookup data transfer object
                    ' *** this is necessary because the dto only has a subset of properties.
                    dtoLookup.ID = tblActivityGroup.ActivityGroup
                    dtoLookup.ActivityGroupDsc = tblActivityGroup.ActivityGroupDsc
                    ' Combo display text is stored, so the list shows descriptions rather than key
                    ' values.
                    dtoLookup.ActivityTypeDsc = cbxActivityType.Text
                    dtoLookup.ActivityClassificationDsc = cbxActivityClassification.Text

                    ' Pull the ListViewItem into View - Updating only the Active Row in Browse Mode
                    Dim startPosition As Integer = LKbm.Position
                    LKbm.Position += 1
                    ' Moving away and back forces the bound list to redraw the current row with
                    ' the new values. The position is then restored to where it started.
                    LKbm.Position -= 1
                    LKbm.Position = startPosition

                End If

            End If

            'ADD or UPDATE the Activity Group.
            Using objActivityGroup As New ActivityGroup(Tortenix.CoreV4.Common.ConnectionKey)

                objActivityGroup.UpdateActivityGroup(UpdateContext, tblActivityGroup)

            End Using

            ' Cleared only after the update completes without an exception.
            Me.Modified = False

            Return True

        Catch ex As Exception

            ' Catch and throw any UpdateOK errors
            If addedLookup IsNot Nothing Then
                LKView.Remove(addedLookup)
            End If
            Throw ex

        End Try

    End Function

    Private Sub DisplayData()

        txtActivityGroupDsc.Text = tblActivityGroup.ActivityGroupDsc

        cbxActivityClassification.Value = tblActivityGroup.ActivityClassification

        cbxActivityType.Value = tblActivityGroup.ActivityType

        ' When no VAT code is set, the finance parameter default is shown, and UpdateData then
        ' saves it.
        If tblActivityGroup.VATCode <> Nothing Then
            cbxVATCode.Value = tblActivityGroup.VATCode
        Else
            cbxVATCode.Value = ParameterFinance.tblParameterFinance(ConnectionKey).VATCode
        End If
        ' An empty or unknown code matches no case and leaves the radio buttons as they were. For
        ' a new record that is Contact Time.
        Select Case tblActivityGroup.ContractType
            Case "C"
                rdoContactTime.Checked = True
            Case "O"
                rdoOtherDirected.Checked = True
            Case "U"
                rdoUnprogrammed.Checked = True
        End Select

        ' Assigning the controls above can raise change events, so the flag is cleared after
        ' loading.
        Me.Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        tblActivityGroup.ActivityGroupDsc = txtActivityGroupDsc.Text
        ' An empty selection converts to Guid.Empty here.
        tblActivityGroup.ActivityClassification = CType(cbxActivityClassification.Value, Guid)
        tblActivityGroup.VATCode = CType(cbxVATCode.Value, Guid)

        ' Any state other than the first two buttons, including none checked, saves "U".
        If rdoContactTime.Checked Then
            tblActivityGroup.ContractType = "C"
        ElseIf rdoOtherDirected.Checked Then
            tblActivityGroup.ContractType = "O"
        Else
            tblActivityGroup.ContractType = "U"
        End If

        tblActivityGroup.ActivityType = CType(cbxActivityType.Value, String)

    End Sub

    Private Sub frmActivityGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.InitialiseFunction()

    End Sub

    ''' <summary>
    ''' Called after DisplayData, so filling the controls while loading does not set Modified.
    ''' </summary>
    Private Sub AddHandlers()

        RemoveHandler cbxActivityClassification.ValueChanged, AddressOf FormDataChanged
        RemoveHandler txtActivityGroupDsc.TextChanged, AddressOf FormDataChanged
        RemoveHandler cbxActivityType.ValueChanged, AddressOf FormDataChanged
        RemoveHandler rdoContactTime.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler rdoOtherDirected.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler rdoUnprogrammed.CheckedChanged, AddressOf FormDataChanged
        RemoveHandler cbxVATCode.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxActivityClassification.ValueChanged, AddressOf FormDataChanged
        AddHandler txtActivityGroupDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxActivityType.ValueChanged, AddressOf FormDataChanged
        AddHandler rdoContactTime.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoOtherDirected.CheckedChanged, AddressOf FormDataChanged
        AddHandler rdoUnprogrammed.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxVATCode.ValueChanged, AddressOf FormDataChanged

    End Sub

    Private Sub cbxActivityType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxActivityType.ValueChanged

        ' This compares display text, not the value. Hiding the group does not stop UpdateData
        ' from writing a contact type.
        If cbxActivityType.Text = "Hire" Then
            gbxTeacherContactType.Visible = False
        Else
            gbxTeacherContactType.Visible = True

        End If


    End Sub

End Class
