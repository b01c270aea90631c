' Turns a report tree into Visual Basic source, compiles it in memory and wires up one evaluator
' object per report. Compile first gathers the primary report and every nested sub-report into
' ReportList. It then appends a shared RTF helper module to sb, followed by one generated class
' per report. Each class holds data-column properties, local fields, a LoadDataRow routine, one
' member per formula and per summary field, and a property for every other report. After
' compiling, it creates each class, stores it on the report's EvaluateClassInstance and links the
' instances to each other through those properties. TestFormula runs the same path with one
' formula's text and type swapped in for a single compile.
Imports System.CodeDom.Compiler

Public Class InsightCompiler
    ''' <summary>
    ''' Primary report first, then sub-reports in discovery order; it must be complete before any
    ''' class is generated, because each class declares a property for every other entry.
    ''' </summary>
    Dim ReportList As New List(Of InsightReportBase)
    ''' <summary>
    ''' Generated source, recreated by each Compile; after a failed compile it holds the exact text
    ''' that the CompilerErrors entries refer to.
    ''' </summary>
    Dim sb As System.Text.StringBuilder
    ''' <summary>
    ''' Emptied at the start of each Compile and replaced by the compiler's collection when a
    ''' compile fails; read it after catching the exception from Compile.
    ''' </summary>
    Dim m_oCompilerErrors As New System.CodeDom.Compiler.CompilerErrorCollection

    Public ReadOnly Property CompilerErrors() As System.CodeDom.Compiler.CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
    End Property
    ''' <summary>
    ''' Empty string until the first Compile has started building source.
    ''' </summary>
    Public ReadOnly Property SourceCode As String
        Get
            If sb Is Nothing Then
                Return ""
            Else
                Return sb.ToString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override for one formula during TestFormula. WriteFormula and WriteFormulaFieldCode
    ''' substitute m_DataType and m_FormulaText when the report and element names match, plus the
    ''' property name for WriteFormula; all are Nothing outside TestFormula.
    ''' </summary>
    Private m_ElementName As String
    Private m_PropertyName As String
    Private m_DataType As Type
    Private m_FormulaText As String
    Private m_ReportName As String

    ''' <summary>
    ''' Report.Name selects which generated class receives the override, while PrimaryReport is what
    ''' gets compiled, so a sub-report formula is checked inside the full tree; it returns True or
    ''' throws, and Finally clears the override so later Compile calls build the stored formulas.
    ''' </summary>
    Public Function TestFormula(ByVal DataSource As DataSet, ByVal Report As InsightReportBase, ByVal ElementName As String, ByVal PropertyName As String, ByVal DataType As Type, ByVal FormulaText As String) As Object
        m_ReportName = Report.Name
        m_ElementName = ElementName
        m_PropertyName = PropertyName
        m_DataType = DataType
        m_FormulaText = FormulaText
        Try
            Return Me.Compile(DataSource, Report.PrimaryReport)
        Finally
            m_ReportName = Nothing
            m_ElementName = Nothing
            m_PropertyName = Nothing
            m_DataType = Nothing
            m_FormulaText = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True only after every instance is created and linked; any failure, including a
    ''' missing DataMember table or a compile error, surfaces as a new Exception carrying only the
    ''' message.
    ''' </summary>
    Public Function Compile(ByVal DataSource As DataSet, ByVal Report As InsightReport) As Boolean
        Dim provider As New Microsoft.VisualBasic.VBCodeProvider
        Dim Params As New System.CodeDom.Compiler.CompilerParameters()
        Dim oResults As System.CodeDom.Compiler.CompilerResults
        Dim oInstance As Object = Nothing
        Dim ClassMeta As Object = Nothing

        ' Assemblies the generated code may use; System.Windows.Forms is needed by the RichTextBox
        ' in the common module.
        Params.ReferencedAssemblies.Add("system.dll")
        Params.ReferencedAssemblies.Add("system.data.dll")
        Params.ReferencedAssemblies.Add("system.xml.dll")
        Params.ReferencedAssemblies.Add("system.windows.forms.dll")
        Params.ReferencedAssemblies.Add("microsoft.visualbasic.dll")
        ' Builds a DLL loaded straight into the current process, so CompiledAssembly can be
        ' instantiated without a file on disk.
        Params.CompilerOptions = "/t:library"
        Params.GenerateInMemory = True

        sb = New System.Text.StringBuilder("")
        ' Reset before building so an error list from an earlier run is not read after this one.
        m_oCompilerErrors = New System.CodeDom.Compiler.CompilerErrorCollection
        ReportList.Clear()
        ' The primary report goes in before FindSubReports so it leads the list and gets a class
        ' that sub-reports can reach by its name.
        ReportList.Add(Report)
        FindSubReports(Report)

        sb.Append("Imports System" & vbCrLf)
        sb.Append("Imports System.Data" & vbCrLf)
        sb.Append("Imports microsoft.visualbasic" & vbCrLf)
        sb.Append(vbCrLf)
        ' The module is emitted once, ahead of the classes; its ConvertFromRTF is callable
        ' unqualified from any formula body.
        BuildCommonFunctions()
        For Each oSegment As InsightReportBase In ReportList
            BuildReportClass(oSegment, DataSource)
        Next

        Try

            oResults = provider.CompileAssemblyFromSource(Params, New String() {sb.ToString()})
            ' The collection also holds warnings; only real errors lead here.
            If oResults.Errors.HasErrors Then
                m_oCompilerErrors = oResults.Errors
                ' Message only; callers catch this and read CompilerErrors for the details.
                Throw New Exception("Compile Errors")
            End If

            Dim ass As System.Reflection.Assembly = oResults.CompiledAssembly
            For Each oSegment As InsightReportBase In ReportList
                ' Class names are the report name prefixed with two underscores, as BuildHeader
                ' writes them, so report names must be unique, valid identifiers.
                oSegment.EvaluateClassInstance = ass.CreateInstance("__" & oSegment.Name)
            Next


            ' now assign the child reports to the main report class. so the primary report ReportDocumentEvaluateClass
            ' would have a property for all the sub reports, all referencing back to the primary report
            For Each oSegment As InsightReportBase In ReportList
                Dim T As Type = oSegment.EvaluateClassInstance.GetType
                For Each oCheckSegment In ReportList
                    If oCheckSegment IsNot oSegment Then
                        ' GetProperty finds the property BuildHeader declared under the other
                        ' report's plain name; with reports A, B and C, A's instance gets B and C
                        ' set, B's gets A and C, and C's gets A and B.
                        Dim PI As System.Reflection.PropertyInfo = T.GetProperty(oCheckSegment.Name)
                        PI.SetValue(oSegment.EvaluateClassInstance, oCheckSegment.EvaluateClassInstance)
                    End If
                Next
            Next

            Return True
        Catch ex As Exception
            ' Wrapping keeps only the text, so catchers see neither the original exception type
            ' nor its stack.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Appends a module whose ConvertFromRTF turns RTF into plain text through one RichTextBox
    ''' created on first use and reused by later calls.
    ''' </summary>
    Private Sub BuildCommonFunctions()
        sb.Append("Module CommonFunctions" & vbCrLf & vbCrLf)
        sb.Append(vbCrLf)
        sb.Append("    Dim rtBox As System.Windows.Forms.RichTextBox")
        sb.Append(vbCrLf)
        sb.Append("Function ConvertFromRTF(rtfText As String) As String" & vbCrLf & vbCrLf)
        sb.Append(" If rtBox Is Nothing Then" & vbCrLf & vbCrLf)
        sb.Append("  rtBox = New System.Windows.Forms.RichTextBox()" & vbCrLf & vbCrLf)
        sb.Append(" End If" & vbCrLf & vbCrLf)
        sb.Append(" rtBox.Rtf = rtfText" & vbCrLf & vbCrLf)
        sb.Append(" Return rtBox.Text" & vbCrLf & vbCrLf)
        sb.Append("End Function" & vbCrLf & vbCrLf)
        sb.Append(vbCrLf)
        sb.Append("End Module")
        sb.Append(vbCrLf)
        sb.Append(vbCrLf)
    End Sub

    ''' <summary>
    ''' BuildHeader opens the class and this method closes it after the formula and summary-field
    ''' members, so everything appended in between lands inside that class.
    ''' </summary>
    Private Sub BuildReportClass(ByVal Report As InsightReportBase, ByVal DataSource As DataSet)
        BuildHeader(DataSource, Report)
        WriteSegmentPropertyCode(Report.Name, Report)
        WriteSegmentFieldCode(Report)
        sb.Append(vbCrLf)
        sb.Append("End Class")
        sb.Append(vbCrLf)
        sb.Append(vbCrLf)
    End Sub


    ''' <summary>
    ''' Writes the class opening, state fields, cross-report properties, local fields, one property
    ''' per data column, LoadDataRow and the named formula fields, in that order.
    ''' </summary>
    Private Sub BuildHeader(ByVal DataSource As DataSet, ByVal Report As InsightReportBase)
        sb.Append("Friend Class __" & Report.Name & vbCrLf & vbCrLf)
        ' added the following 2 lines into every report to keep track of the page number
        ' on main report in case we have a sub report
        If TypeOf Report Is InsightReport Then sb.Append(" Private __PageNo As Integer" & vbCrLf)
        ' __DataRow and __CurBand are set by the generated LoadDataRow; summary-field functions
        ' pass __CurBand on to the callback.
        sb.Append(" Private __DataRow As DataRow" & vbCrLf)
        sb.Append(" Private __CurBand As Object" & vbCrLf)

        sb.Append(vbCrLf)
        ' Only reports hold the callback target; sub-reports reach it through the primary report's
        ' property, as written in WriteAreaFieldCode.
        If Report.isReport Then
            sb.Append(" Private m___ReportDocumentClassInstance As Object" & vbCrLf)
            sb.Append(" Public Property __ReportDocumentClassInstance As Object" & vbCrLf)
            sb.Append("     Get" & vbCrLf)
            sb.Append("         Return m___ReportDocumentClassInstance" & vbCrLf)
            sb.Append("     End Get" & vbCrLf)
            sb.Append("     Set(ByVal value As Object)" & vbCrLf)
            sb.Append("         m___ReportDocumentClassInstance = value" & vbCrLf)
            sb.Append("     End Set" & vbCrLf)
            sb.Append(" End Property" & vbCrLf)
        End If

        ' One typed property per other report in the list, named by that report's name; Compile
        ' fills these by reflection after creating the instances.
        For Each oSubReport As InsightReportBase In ReportList
            If oSubReport IsNot Report Then
                sb.Append(" Private m___" & oSubReport.Name & " as __" & oSubReport.Name & vbCrLf)
                sb.Append(" Public Property " & oSubReport.Name & " as __" & oSubReport.Name & vbCrLf)
                sb.Append("     Get" & vbCrLf)
                sb.Append("         Return m___" & oSubReport.Name & vbCrLf)
                sb.Append("     End Get" & vbCrLf)
                sb.Append("     Set(ByVal value As __" & oSubReport.Name & ")" & vbCrLf)
                sb.Append("         m___" & oSubReport.Name & " = value" & vbCrLf)
                sb.Append("     End Set" & vbCrLf)
                sb.Append(" End Property" & vbCrLf)
            End If
        Next
        sb.Append(vbCrLf)

        ' Only InsightReport instances get local-field members.
        If TypeOf Report Is InsightReport Then BuildLocalClass(Report)

        Dim sTable As String = ""

        If DataSource IsNot Nothing Then
            sTable = Report.DataMember
            ' Table choice when DataMember is empty: a report takes the first table, and a
            ' sub-report takes the second unless the set has only one. Example: tables Orders and
            ' Lines give Orders to the report and Lines to a sub-report.
            If sTable = "" Then
                If TypeOf Report Is InsightReport Then
                    sTable = DataSource.Tables(0).TableName
                Else
                    If DataSource.Tables.Count = 1 Then
                        sTable = DataSource.Tables(0).TableName
                    Else
                        sTable = DataSource.Tables(1).TableName
                    End If
                End If
            End If

            ' Checked before columns are read, so a wrong DataMember stops the compile with an
            ' error that names the report.
            If Not DataSource.Tables.Contains(sTable) Then
                Throw New Exception("Report " & Report.Name & " has an invalid DataMember property, the value specified does not exist in the dataset")
            Else
                For Each DC As DataColumn In DataSource.Tables(sTable).Columns
                    Dim DT As String = ""
                    ' Maps column types to VB type names for the generated property; DateTime
                    ' becomes Object, so the DBNull branch of LoadDataRow leaves Nothing rather
                    ' than a default date.
                    If DC.DataType Is GetType(Boolean) Then
                        DT = "Boolean"
                    ElseIf DC.DataType Is GetType(Byte) Then
                        DT = "Byte"
                    ElseIf DC.DataType Is GetType(Char) Then
                        DT = "Char"
                    ElseIf DC.DataType Is GetType(DateTime) Then
                        DT = "Object"
                    ElseIf DC.DataType Is GetType(Decimal) Then
                        DT = "Decimal"
                    ElseIf DC.DataType Is GetType(Double) Then
                        DT = "Double"
                    ElseIf DC.DataType Is GetType(Int16) Then
                        DT = "Int16"
                    ElseIf DC.DataType Is GetType(Int32) Then
                        DT = "Int32"
                    ElseIf DC.DataType Is GetType(Int64) Then
                        DT = "Int64"
                    ElseIf DC.DataType Is GetType(SByte) Then
                        DT = "SByte"
                    ElseIf DC.DataType Is GetType(Single) Then
                        DT = "Single"
                    ElseIf DC.DataType Is GetType(String) Then
                        DT = "String"
                    ElseIf DC.DataType Is GetType(TimeSpan) Then
                        DT = "Timespan"
                    ElseIf DC.DataType Is GetType(UInt16) Then
                        DT = "UInt16"
                    ElseIf DC.DataType Is GetType(UInt32) Then
                        DT = "UInt32"
                    ElseIf DC.DataType Is GetType(UInt64) Then
                        DT = "UInt64"
                    ElseIf DC.DataType Is GetType(Byte()) Then
                        DT = "Byte()"
                    ElseIf DC.DataType Is GetType(Integer) Then
                        DT = "Integer"
                    Else
                        DT = "Object"
                    End If
                    ' Column names are used verbatim as member names, so each must be a valid
                    ' identifier and must not clash with local fields, formulas or report
                    ' properties in the same class.
                    sb.Append(" Private m_" & DC.ColumnName & " As " & DT & vbCrLf)
                    sb.Append(" Public Property " & DC.ColumnName & " as " & DT & vbCrLf)
                    sb.Append("     Get" & vbCrLf)
                    sb.Append("         Return m_" & DC.ColumnName & vbCrLf)
                    sb.Append("     End Get" & vbCrLf)
                    sb.Append("     Set(ByVal value As " & DT & ")" & vbCrLf)
                    sb.Append("         m_" & DC.ColumnName & " = value" & vbCrLf)
                    sb.Append("     End Set" & vbCrLf)
                    sb.Append(" End Property" & vbCrLf)
                Next
            End If
        End If

        sb.Append(vbCrLf)

        ' The generated LoadDataRow always records the band, but refills the column properties
        ' only when a different DataRow object arrives, so repeated calls for one row with other
        ' bands skip the copy.
        sb.Append(" Public Sub LoadDataRow(ByVal DataRow as DataRow,Band as Object)")
        sb.Append(vbCrLf)
        sb.Append("     __CurBand=Band" & vbCrLf)
        sb.Append("     if __DataRow isnot DataRow then" & vbCrLf)
        sb.Append("         __DataRow=DataRow" & vbCrLf)
        If DataSource IsNot Nothing Then
            ' Uses the same sTable as the property block above, so every assignment has a matching
            ' property; when DataSource is Nothing, the body only records the row.
            For Each DC As DataColumn In DataSource.Tables(sTable).Columns
                ' DBNull becomes a type default (False, 0, an empty string or Nothing); any other
                ' value is assigned through the bang lookup by column name.
                sb.Append("         If DataRow!" & DC.ColumnName & " is dbnull.value then" & vbCrLf)
                If DC.DataType Is GetType(Boolean) Then
                    sb.Append("             " & DC.ColumnName & " = False" & vbCrLf)
                ElseIf DC.DataType Is GetType(Byte) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(Char) Then
                    sb.Append("             " & DC.ColumnName & " = """"" & vbCrLf)
                ElseIf DC.DataType Is GetType(DateTime) Then
                    sb.Append("             " & DC.ColumnName & " = Nothing" & vbCrLf)
                ElseIf DC.DataType Is GetType(Decimal) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(Double) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(Int16) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(Int32) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(Int64) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(SByte) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(Single) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(String) Then
                    sb.Append("             " & DC.ColumnName & " = """"" & vbCrLf)
                ElseIf DC.DataType Is GetType(TimeSpan) Then
                    sb.Append("             " & DC.ColumnName & " = Nothing" & vbCrLf)
                ElseIf DC.DataType Is GetType(UInt16) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(UInt32) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(UInt64) Then
                    sb.Append("             " & DC.ColumnName & " = 0" & vbCrLf)
                ElseIf DC.DataType Is GetType(Byte()) Then
                    sb.Append("             " & DC.ColumnName & " = Nothing" & vbCrLf)
                ElseIf DC.DataType Is GetType(Integer) Then
                    sb.Append("             " & DC.ColumnName & " = Nothing" & vbCrLf)
                Else
                    sb.Append("             " & DC.ColumnName & " = Nothing" & vbCrLf)
                End If
                sb.Append("         else" & vbCrLf)
                sb.Append("             " & DC.ColumnName & " = DataRow!" & DC.ColumnName & vbCrLf)
                sb.Append("         End If" & vbCrLf)
            Next
        End If
        sb.Append("     End If" & vbCrLf)
        sb.Append(vbCrLf)
        sb.Append(" End Sub" & vbCrLf)
        sb.Append(vbCrLf)

        ' Named formula fields come last, still inside the class opened above.
        WriteFormulaFieldCode(Report)
        sb.Append(vbCrLf)
    End Sub

    ''' <summary>
    ''' Emits private backing fields with initialisers first, then public properties, both typed by
    ''' DataType.ToString. Example: an Int32 local named Counter with value 5 gives Private
    ''' m_Counter as System.Int32 = 5.
    ''' </summary>
    Private Sub BuildLocalClass(ByVal Report As InsightReport)
        For Each strFieldName As String In Report.LocalFieldDefinitions.Keys
            Dim oLocal As LocalFieldDefinition = Report.LocalFieldDefinitions(strFieldName)
            sb.Append(" Private m_" & strFieldName & " as " & oLocal.DataType.ToString & " = ")

            ' Dates, Guids and strings need a quoted literal; other values are written as their
            ' text, which must already be valid VB for the type.
            If oLocal.DataType Is GetType(DateTime) Or oLocal.DataType Is GetType(Guid) Or oLocal.DataType Is GetType(String) Then
                sb.Append(oLocal.toQuotedString)
            Else
                If oLocal.DataValue Is Nothing Then
                    sb.Append("Nothing")
                Else
                    sb.Append(oLocal.DataValue)
                End If
            End If
            sb.Append(vbCrLf)
        Next
        sb.Append(vbCrLf)

        For Each strFieldName As String In Report.LocalFieldDefinitions.Keys
            Dim oLocal As LocalFieldDefinition = Report.LocalFieldDefinitions(strFieldName)
            sb.Append(" Public Property " & strFieldName & " as " & oLocal.DataType.ToString & vbCrLf)
            sb.Append("     Get" & vbCrLf)
            sb.Append("         Return m_" & strFieldName & vbCrLf)
            sb.Append("     End Get" & vbCrLf)
            sb.Append("     Set(ByVal value As " & oLocal.DataType.ToString & ")" & vbCrLf)

            sb.Append("         m_" & strFieldName & " = value" & vbCrLf)
            sb.Append("     End Set" & vbCrLf)
            sb.Append(" End Property" & vbCrLf)
            sb.Append(vbCrLf)
        Next
        sb.Append(vbCrLf)
        sb.Append(vbCrLf)
    End Sub


    ''' <summary>
    ''' ReportName stays the top-level report's name through the recursion so TestFormula overrides
    ''' match on the owning report; only the first detail area is scanned, and child bands are
    ''' walked recursively.
    ''' </summary>
    Private Sub WriteSegmentPropertyCode(ByVal ReportName As String, ByVal Segment As SegmentBase)
        If TypeOf Segment Is InsightReport Then
            WriteAreaPropertyCode(ReportName, DirectCast(Segment, InsightReport).PageHeader)
            WriteAreaPropertyCode(ReportName, DirectCast(Segment, InsightReport).PageFooter)
        End If
        WriteAreaPropertyCode(ReportName, Segment.Header)
        WriteAreaPropertyCode(ReportName, Segment.Footer)
        If Segment.Details.Count Then
            WriteAreaPropertyCode(ReportName, Segment.Details(0))
        End If
        For Each B As Band In Segment.ChildBands
            WriteSegmentPropertyCode(ReportName, B)
        Next
    End Sub

    Private Sub WriteAreaPropertyCode(ByVal ReportName As String, ByVal Area As AreaBase)
        ' Scans the public properties of the declared base types rather than the runtime
        ' subclasses, and keeps those whose type derives directly from BaseFormula; each one
        ' yields a generated member through WriteFormula.
        For Each P As System.Reflection.PropertyInfo In GetType(AreaBase).GetProperties()
            Dim PT As Type = P.PropertyType
            If P.PropertyType.BaseType Is GetType(BaseFormula) Then
                Dim O As BaseFormula = CType(GetType(AreaBase).GetProperty(P.Name).GetValue(Area, Nothing), BaseFormula)
                WriteFormula(ReportName, Area.Name, P.Name, O.DataType, O.FormulaText)
            End If
        Next
        For Each SA As SubArea In Area.SubAreas
            For Each P As System.Reflection.PropertyInfo In GetType(SubArea).GetProperties()
                Dim PT As Type = P.PropertyType
                If P.PropertyType.BaseType Is GetType(BaseFormula) Then
                    Dim O As BaseFormula = CType(GetType(SubArea).GetProperty(P.Name).GetValue(SA, Nothing), BaseFormula)
                    WriteFormula(ReportName, SA.Name, P.Name, O.DataType, O.FormulaText)
                End If
            Next
            For Each D As DisplayObject In SA.DisplayObjects
                For Each P As System.Reflection.PropertyInfo In GetType(DisplayObject).GetProperties()
                    Dim PT As Type = P.PropertyType
                    If P.PropertyType.BaseType Is GetType(BaseFormula) Then
                        Dim O As BaseFormula = CType(GetType(DisplayObject).GetProperty(P.Name).GetValue(D, Nothing), BaseFormula)
                        WriteFormula(ReportName, D.Name, P.Name, O.DataType, O.FormulaText)
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Member names: an empty PropertyName gives ElementName alone, PropertySetter gives a Sub
    ''' taking the display object, and anything else gives ElementName_PropertyName. Example:
    ''' element txtTotal, property Visible, Boolean type gives Public Function txtTotal_Visible as
    ''' Boolean.
    ''' </summary>
    Private Sub WriteFormula(ByVal ReportName As String, ByVal ElementName As String, ByVal PropertyName As String, ByVal DataType As Type, ByVal FormulaText As String)
        If m_ReportName = ReportName And m_ElementName = ElementName And m_PropertyName = PropertyName Then
            DataType = m_DataType
            FormulaText = m_FormulaText
        End If

        ' An empty formula emits nothing, so no member by that name exists in the generated class.
        If FormulaText <> "" Then

            If PropertyName = "" Then
                sb.Append(" Public Function " & ElementName & " as ")
            Else
                If PropertyName = "PropertySetter" Then
                    sb.Append(" Public Sub " & ElementName & "_" & PropertyName & "(DisplayObject as Object)" & vbCrLf)
                    ' The With block lets setter formula text reach the passed object through
                    ' leading-dot member access.
                    sb.Append("     With DisplayObject" & vbCrLf)
                Else
                    sb.Append(" Public Function " & ElementName & "_" & PropertyName & " as ")
                End If
            End If

            If PropertyName <> "PropertySetter" Then
                ' Return types widen: every integer type up to Int64, Single to Double, DateTime
                ' to Object; unlisted types fall back to Object.
                If DataType Is GetType(Boolean) Then
                    sb.Append("Boolean" & vbCrLf)
                ElseIf DataType Is GetType(Byte) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(Char) Then
                    sb.Append("Char" & vbCrLf)
                ElseIf DataType Is GetType(DateTime) Then
                    sb.Append("Object" & vbCrLf)
                ElseIf DataType Is GetType(Decimal) Then
                    sb.Append("Decimal" & vbCrLf)
                ElseIf DataType Is GetType(Double) Then
                    sb.Append("Double" & vbCrLf)
                ElseIf DataType Is GetType(Int16) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(Int32) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(Int64) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(SByte) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(Single) Then
                    sb.Append("Double" & vbCrLf)
                ElseIf DataType Is GetType(String) Then
                    sb.Append("String" & vbCrLf)
                ElseIf DataType Is GetType(TimeSpan) Then
                    sb.Append("Timespan" & vbCrLf)
                ElseIf DataType Is GetType(UInt16) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(UInt32) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(UInt64) Then
                    sb.Append("Int64" & vbCrLf)
                ElseIf DataType Is GetType(Byte()) Then
                    sb.Append("Byte()" & vbCrLf)
                ElseIf DataType Is GetType(Integer) Then
                    sb.Append("Integer" & vbCrLf)
                Else
                    sb.Append("Object" & vbCrLf)
                End If
            End If


            ' Formula text is pasted verbatim as the body, so it must be complete VB statements
            ' such as Return Amount * 2.
            sb.Append("     " & FormulaText & vbCrLf)
            If PropertyName = "PropertySetter" Then
                sb.Append("     End With" & vbCrLf)
                sb.Append(" End Sub" & vbCrLf)
            Else
                sb.Append(" End Function" & vbCrLf)
            End If
            sb.Append(vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Same traversal as WriteSegmentPropertyCode, emitting members for summary fields instead of
    ''' formulas.
    ''' </summary>
    Private Sub WriteSegmentFieldCode(ByVal Segment As SegmentBase)
        If TypeOf Segment Is InsightReport Then
            WriteAreaFieldCode(DirectCast(Segment, InsightReport).PageHeader)
            WriteAreaFieldCode(DirectCast(Segment, InsightReport).PageFooter)
        End If
        WriteAreaFieldCode(Segment.Header)
        WriteAreaFieldCode(Segment.Footer)
        If Segment.Details.Count Then
            WriteAreaFieldCode(Segment.Details(0))
        End If
        For Each B As Band In Segment.ChildBands
            WriteSegmentFieldCode(B)
        Next
    End Sub


    Private Sub WriteAreaFieldCode(ByVal Area As AreaBase)
        For Each SA As SubArea In Area.SubAreas
            For Each D As DisplayObject In SA.DisplayObjects
                Select Case D.DisplayObjectType
                    Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                        Dim S As SummaryField = DirectCast(D, SummaryField)
                        ' Summary fields become Double functions that hand the current band and
                        ' the field name to SummaryFieldCallBack; the call is late-bound because
                        ' the target is typed Object.
                        sb.Append(" Public Function " & D.Name & " as Double" & vbCrLf)
                        If Area.Report.isReport Then
                            sb.Append("     Return __ReportDocumentClassInstance.SummaryFieldCallBack(__CurBand,""" & D.Name & """)" & vbCrLf)
                        Else
                            ' Sub-reports reach the callback through the property named after the
                            ' primary report, which exists because every class has a property for
                            ' each other report.
                            sb.Append("     Return " & Area.Report.PrimaryReport.Name & ".__ReportDocumentClassInstance.SummaryFieldCallBack(__CurBand,""" & D.Name & """)" & vbCrLf)
                        End If
                        sb.Append(" End Function" & vbCrLf)
                        sb.Append(vbCrLf)
                End Select
            Next
        Next

    End Sub

    ''' <summary>
    ''' Return types come from DataType.ToString, the full name such as System.Decimal, unlike the
    ''' mapped names in WriteFormula; entries with empty names are skipped.
    ''' </summary>
    Private Sub WriteFormulaFieldCode(ByVal Report As InsightReportBase)

        For Each edName As String In Report.FormulaFieldDefinitions.Keys
            If Not String.IsNullOrEmpty(edName) Then
                Dim f As FormulaFieldDefinition = Report.FormulaFieldDefinitions(edName)
                Dim DataType As Type = f.DataType
                Dim FormulaText As String = f.Formula
                ' Matches on report and element name only, since formula fields have no property
                ' part.
                If m_ReportName = Report.Name And m_ElementName = edName Then
                    DataType = m_DataType
                    FormulaText = m_FormulaText
                End If
                sb.Append(" Public Function " & edName & " as " & DataType.ToString & vbCrLf)
                sb.Append("     " & FormulaText & vbCrLf)
                sb.Append(" End Function" & vbCrLf)
                sb.Append(vbCrLf)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors the traversal used for code generation, so a sub-report placed outside these areas
    ''' or past the first detail area is never collected.
    ''' </summary>
    Private Sub FindSubReports(ByVal Segment As SegmentBase)
        If TypeOf Segment Is InsightReport Then
            FindSubReport(DirectCast(Segment, InsightReport).PageHeader)
            FindSubReport(DirectCast(Segment, InsightReport).PageFooter)
        End If
        FindSubReport(Segment.Header)
        FindSubReport(Segment.Footer)
        If Segment.Details.Count Then
            FindSubReport(Segment.Details(0))
        End If
        For Each B As Band In Segment.ChildBands
            FindSubReports(B)
        Next
    End Sub

    Private Sub FindSubReport(ByVal Area As AreaBase)
        For Each SA As SubArea In Area.SubAreas
            For Each D As DisplayObject In SA.DisplayObjects
                Select Case D.DisplayObjectType


                    Case ReportTypes.DisplayObjectTypeEnum.SubReport
                        Dim SR As SubReport = DirectCast(D, SubReport)
                        ' Recursing into each found sub-report picks up nested ones; a sub-report
                        ' object reached twice is added twice, gets two classes with the same
                        ' name, and the compile fails.
                        ReportList.Add(SR.InsightSubReport)
                        FindSubReports(SR.InsightSubReport)

                End Select
            Next
        Next
    End Sub
End Class
