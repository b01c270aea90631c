' Prepares the letter wizard from a query result and shows it modally. NewLetters stores the SQL,
' data view and schema table, creates a new letter document and picks the starting tab. It then
' fills the e-mail column chooser and the ribbon's field-insert menus, and adds each data column
' as a node in the group tree. Assigning SQLSchemaInfo immediately refills the three analysis
' field selectors from the schema rows.
Imports System.Threading.Thread
Imports Tortenix.DataObject
Imports Tortenix.Connector
Imports Microsoft.VisualBasic.FileIO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Collections.Generic
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinTree
Imports Tortenix.Insight.Chart


Partial Public Class frmLetterWizard
    Inherits Tortenix.CoreV4.frmBase

#Region "Member Variables"


    Private DocumentsLoaded As Boolean = False
    Private DocumentsLoadedTemplates As Boolean = False


#End Region

#Region "Properties"
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "InsightLetterWizard"
    End Sub
    Public Property LetterDocument() As ReportDocument
        Get
            Return m_LetterDocument
        End Get
        Set(ByVal Value As ReportDocument)
            m_LetterDocument = Value
        End Set
    End Property


    Public Property DataSource() As Object
        Get
            Return m_DataSource
        End Get
        Set(ByVal Value As Object)
            m_DataSource = Value
        End Set
    End Property

    Public Property SQLSchemaInfo As DataTable
        Get
            Return m_SQLSchemaInfo
        End Get
        Set(value As DataTable)
            ' The value is stored first because the loop below reads the table back through this
            ' property's getter.
            m_SQLSchemaInfo = value

            ' Clearing before refilling means a later assignment replaces the offered fields
            ' instead of adding to them.
            AnalysisFieldSelect.ClearAvailableFields()
            AnalysisFieldSelectSection.ClearAvailableFields()
            AnalysisFieldSelectOrderBy.ClearAvailableFields()

            For Each objRow As DataRow In SQLSchemaInfo.Rows

                If objRow("isHidden") = False Then
                    ' Columns with no base table, and aliased columns, are offered by their result
                    ' column name with an empty table name. Other columns are offered by table and
                    ' base column name. For example, Orders.Total gives ("Orders","Total"), but
                    ' the same column aliased as Amount gives ("","Amount").
                    If objRow("BaseTableName") Is System.DBNull.Value Then
                        AnalysisFieldSelect.AddAvailableField("", objRow("ColumnName"))
                        AnalysisFieldSelectSection.AddAvailableField("", objRow("ColumnName"))
                        AnalysisFieldSelectOrderBy.AddAvailableField("", objRow("ColumnName"))
                    Else
                        If objRow("IsAliased") = True Then
                            AnalysisFieldSelect.AddAvailableField("", objRow("ColumnName"))
                            AnalysisFieldSelectSection.AddAvailableField("", objRow("ColumnName"))
                            AnalysisFieldSelectOrderBy.AddAvailableField("", objRow("ColumnName"))
                        Else
                            AnalysisFieldSelect.AddAvailableField(objRow("BaseTableName"), objRow("BaseColumnName"))
                            AnalysisFieldSelectSection.AddAvailableField(objRow("BaseTableName"), objRow("BaseColumnName"))
                            AnalysisFieldSelectOrderBy.AddAvailableField(objRow("BaseTableName"), objRow("BaseColumnName"))
                        End If
                    End If
                End If
            Next

        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The Previous and CreateLetters ribbon tools start disabled.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32()
        tbManager.Tools("Previous").SharedProps.Enabled = False
        tbManager.Tools("CreateLetters").SharedProps.Enabled = False

        ' The comparer and ascending sort also order the column nodes that NewLetters adds later.
        tvAvailableGroups.Override.SortComparer = New TreeSortComparer()
        tvAvailableGroups.Override.Sort = SortType.Ascending

        DocumentManager = New Tortenix.CoreV4.DocumentManager(Common.ConnectionKey)

        RibbonTab = tbManager.Ribbon.Tabs("Home")

    End Sub

#End Region

#Region "Interface"


    ''' <summary>
    ''' An unknown popup key is reported through ShowErrorMessage instead of raising an exception to
    ''' the caller.
    ''' </summary>
    Public Sub ShowPopupMenu(ByVal key As String)
        Try
            tbManager.ShowPopup(key)
        Catch ex As Exception
            ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. DataSource must be set before SetUpFields and the tree loop, because
    ''' both read DataSource.Table. The result is returned only after the modal dialog closes.
    ''' </summary>
    Public Function NewLetters(ByVal LetterName As String, ByVal Connection As Connection, ByVal DataSource As DataView, ByVal SQLSchemaInfo As DataTable, ByVal SQL As String) As DialogResult

        m_SQL = SQL

        Me.DataSource = DataSource
        Me.SQLSchemaInfo = SQLSchemaInfo

        txtLetterName.Text = MakeValidVariableName(LetterName)

        LetterDocument = New ReportDocument()
        ' In stand-alone mode the wizard opens on the NameAddressInfo tab. Otherwise the preset
        ' option is checked and GetComunicationInfos is called.
        If (AnalysisBase.StandAloneMode) Then
            tcWizard.Tabs("NameAddressInfo").Selected = True
        Else
            rdoPreset.Checked = True
            GetComunicationInfos()
        End If
        SetUpFields()

        For Each objColumn As DataColumn In DataSource.Table.Columns
            Dim objNode As UltraTreeNode
            ' Each node key is the column name prefixed with "G_", while the Tag keeps the bare
            ' name. A column City gives key "G_City", text "City" and tag "City".
            objNode = tvAvailableGroups.Nodes.Add("G_" & objColumn.ColumnName, objColumn.ColumnName)
            objNode.Tag = objColumn.ColumnName
        Next

        ShowDialog()

        Return DialogResult

    End Function

    Private Sub SetUpFields()

        Dim objList As List(Of String)
        objList = GetColumnList()

        ' Any exception while binding the e-mail chooser is caught and ignored, so the remaining
        ' setup still runs.
        Try
            With cboEmail
                .DataSource = objList
                .DisplayLayout.Bands(0).ColHeadersVisible = False
                .DisplayLayout.Bands(0).Columns(0).Width = cboEmail.Width
                ' A non-empty list enables the chooser and preselects its first row. An empty list
                ' leaves it disabled.
                If objList.Count <> 0 Then
                    cboEmail.Enabled = True
                    cboEmail.SelectedRow = cboEmail.Rows(0)
                Else
                    cboEmail.Enabled = False
                End If

            End With
        Catch objException As Exception

        End Try
        ' Each data column becomes a button under the InsertField popup, keyed "LetterField_" plus
        ' the column name, with the column name as caption.
        For Each column As DataColumn In DataSource.Table.Columns
            Dim oTool As ButtonTool
            oTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("LetterField_" & column.ColumnName)
            oTool.SharedProps.Caption = column.ColumnName
            tbManager.Tools.Add(oTool)
            CType(tbManager.Tools("InsertField"), PopupMenuTool).Tools.AddTool(oTool.Key)
        Next

        Dim oToolToday As ButtonTool
        ' The current-date field is added under a separate InsertSpecialField popup and is
        ' captioned "__CurrentDate", not by a column name.
        oToolToday = New Infragistics.Win.UltraWinToolbars.ButtonTool("LetterField_TodaysDate")
        oToolToday.SharedProps.Caption = "__CurrentDate"
        tbManager.Tools.Add(oToolToday)
        CType(tbManager.Tools("InsertSpecialField"), PopupMenuTool).Tools.AddTool(oToolToday.Key)
    End Sub

#End Region
End Class
