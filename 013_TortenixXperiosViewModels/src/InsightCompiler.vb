' Builds Visual Basic source for a report and all of its nested sub-reports, compiles it in memory
' with Roslyn, loads the resulting assembly and attaches one instance of a generated class to each
' report. CompileRoslyn drives the work: FindSubReports collects the reports into ReportList, then
' BuildReportClass writes one class per report into the shared StringBuilder sb, with data-column
' properties, local fields, cross-report properties, a row loader and formula and summary
' functions. After a successful compile the instances are wired so that each can reach every other
' through a typed property. TestFormula first records one formula in the m_ fields, and
' WriteFormula and WriteFormulaFieldCode use that text and type in place of the stored ones while
' generating. Compile errors are kept in CompilerErrors and reported to the caller as an
' exception.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Loader
Imports System.Text
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.Emit
Imports Microsoft.CodeAnalysis.VisualBasic
Imports Tortenix.Xperios.Core

Public Class InsightCompiler

    ''' <summary>
    ''' Reports in the order they are found: the primary report first, then sub-reports depth-first.
    ''' Class generation, instance creation and wiring all iterate this list. Entries added by an
    ''' earlier CompileRoslyn call on the same instance remain in it.
    ''' </summary>
    Private ReadOnly ReportList As New List(Of Tortenix.Xperios.ViewModels.InsightReportBase)
    ''' <summary>
    ''' Generated source text. It is replaced by a new builder at the start of each CompileRoslyn
    ''' call and kept after a failed compile, so SourceCode can show the text that produced the
    ''' errors.
    ''' </summary>
    Private sb As StringBuilder
    ''' <summary>
    ''' Set only when Emit fails, to the error diagnostics and any warnings promoted to errors. A
    ''' later successful compile does not reset it.
    ''' </summary>
    Private m_oCompilerErrors As IEnumerable(Of Diagnostic)
    Public ReadOnly Property CompilerErrors As IEnumerable(Of Diagnostic)
        Get
            Return m_oCompilerErrors
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string until CompileRoslyn has run at least once.
    ''' </summary>
    Public ReadOnly Property SourceCode As String
        Get
            If sb IsNot Nothing Then
                Return sb.ToString()
            End If
            Return ""
        End Get
    End Property


    ''' <summary>
    ''' Together these identify one formula (report, element, property) whose type and text replace
    ''' the stored ones during generation. Only TestFormula sets them, and they keep their values
    ''' for later compiles on the same instance.
    ''' </summary>
    Private m_ElementName As String
    Private m_PropertyName As String
    Private m_DataType As System.Type
    Private m_FormulaText As String
    Private m_ReportName As String
        
    ''' <summary>
    ''' Returns CompileRoslyn's result (True) boxed as Object; generation and compile failures
    ''' arrive as exceptions instead. The primary report is compiled, so the whole tree is generated
    ''' even when the tested formula belongs to a sub-report.
    ''' </summary>
    Public Function TestFormula(ByVal InsightDataProvider As DataSet, ByVal Report As InsightReportBase, ByVal ElementName As String, ByVal PropertyName As String, ByVal DataType As Type, ByVal FormulaText As String) As Object

        m_ReportName = Report.Name
        m_ElementName = ElementName
        m_PropertyName = PropertyName
        m_DataType = DataType
        m_FormulaText = FormulaText

        Return CompileRoslyn(InsightDataProvider, Report.PrimaryReport)

    End Function


    Public Function CompileRoslyn(ByVal InsightDataProvider As DataSet, ByVal Report As InsightReport) As Boolean
        Dim runtimeDir = System.Reflection.Assembly.GetExecutingAssembly.Location
        runtimeDir = runtimeDir.Substring(0, runtimeDir.LastIndexOf(Path.DirectorySeparatorChar))
        ' A fresh builder makes each call emit a complete source file rather than appending to the
        ' previous one.
        sb = New StringBuilder("")

        ' The primary report is added before the recursive search, so its class is written first
        ' and it is the first instance to be created and wired.
        ReportList.Add(Report)

        FindSubReports(Report)

        ' These imports let generated code use DataRow and DBNull without qualification.
        sb.Append("Imports System" & vbCrLf)
        sb.Append("Imports Tortenix.Xperios.Core" & vbCrLf)
        sb.Append("Imports System.Data" & vbCrLf)
        sb.Append(vbCrLf)

        ' Writes an empty Module CommonFunctions ahead of the report classes.
        BuildCommonFunctions()

        ' One Friend class named "__" plus the report name is written per report; CreateInstance
        ' below finds it by that name.
        For Each ReportItem In ReportList

            BuildReportClass(ReportItem, InsightDataProvider)

        Next

        Try

            ' The Microsoft.VisualBasic reference supplies the runtime that late-bound calls on
            ' Object need, such as SummaryFieldCallBack. System.Runtime.dll is taken from wherever
            ' the framework keeps it (beside the core library on Windows, under Facades on Mono).
            Dim sourceReferences As Microsoft.CodeAnalysis.MetadataReference() = (
                      (
                          {
                              GetType(Object).GetTypeInfo().Assembly.Location,
                           GetType(Console).GetTypeInfo().Assembly.Location,
                           GetType(System.Data.DataRow).GetTypeInfo().Assembly.Location,
                           GetType(System.ComponentModel.TypeConverter).GetTypeInfo().Assembly.Location,
                             GetType(Microsoft.VisualBasic.Collection).GetTypeInfo().Assembly.Location,
                              System.Reflection.Assembly.Load("System.Runtime, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a").Location
                          }
                          ).Select(Function(r) MetadataReference.CreateFromFile(r))
                      ).ToArray()

            ' With overflow checks on, arithmetic in formula text that overflows raises
            ' OverflowException at run time instead of wrapping. Option Strict is left at the
            ' compiler default, which lets the generated LoadDataItem assign DataRow values
            ' without explicit conversions.
            Dim compilationOptions As VisualBasicCompilationOptions = New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary).
                                        WithOverflowChecks(True).
                                        WithOptimizationLevel(Microsoft.CodeAnalysis.OptimizationLevel.Release)
            ' The source is parsed as language version 15 with an empty file name, so diagnostic
            ' locations refer to the generated text that SourceCode returns.
            Dim consoleTree As SyntaxTree = Parse(Me.sb.ToString(), "", Microsoft.CodeAnalysis.VisualBasic.VisualBasicParseOptions.Default.WithLanguageVersion(Microsoft.CodeAnalysis.VisualBasic.LanguageVersion.VisualBasic15))
            ' A random assembly name gives each compile in the process a distinct assembly
            ' identity.
            Dim InsightCompilation As VisualBasicCompilation = VisualBasicCompilation.Create(Path.GetRandomFileName(), syntaxTrees:={consoleTree}, references:=sourceReferences, options:=compilationOptions)

            Using ms As MemoryStream = New MemoryStream

                ' The assembly is emitted to memory; no file is written.
                Dim oCompileResults As EmitResult = InsightCompilation.Emit(ms)

                If oCompileResults.Success = False Then
                    ' Only errors and warnings promoted to errors are kept; plain warnings are
                    ' dropped.
                    Dim oErrorList As IEnumerable(Of Diagnostic) = oCompileResults.Diagnostics.Where(Function(diagnostic) diagnostic.IsWarningAsError OrElse diagnostic.Severity = DiagnosticSeverity.Error)
                    m_oCompilerErrors = oErrorList
                    ' This is caught by the Catch below and rethrown with the same message, so
                    ' callers must read CompilerErrors for the details.
                    Throw New Exception("Compile Errors")
                Else
                    ms.Seek(0, SeekOrigin.Begin)

                    Dim assembly = System.Reflection.Assembly.Load(ms.ToArray())

                    For Each ReportObject As InsightReportBase In ReportList
                        ' The name matches the "Friend Class __" header written by
                        ' BuildReportClass. Assembly.CreateInstance returns Nothing when no type
                        ' of that name exists, which would make the GetType call below fail.
                        ReportObject.EvaluateClassInstance = assembly.CreateInstance("__" + ReportObject.Name)
                    Next

                End If

            End Using

            ' Fills each instance's cross-report properties generated by BuildHeader. For reports
            ' Main and SubA, Main's SubA property receives the SubA instance and SubA's Main
            ' property receives the Main instance. Summary fields in a sub-report depend on this
            ' to reach the primary report's __ReportDocumentClassInstance.
            For Each ReportObject As InsightReportBase In ReportList
                Dim ReportObjectClassType As Type = ReportObject.EvaluateClassInstance.GetType

                For Each SubReportObject As InsightReportBase In ReportList
                    If Object.ReferenceEquals(SubReportObject, ReportObject) = False Then
                        ' GetProperty looks the property up by report name, so it relies on
                        ' BuildHeader having written a property with exactly that name for each
                        ' other report.
                        ReportObjectClassType.GetProperty(SubReportObject.Name).SetValue(ReportObject.EvaluateClassInstance, SubReportObject.EvaluateClassInstance, Nothing)
                    End If
                Next

            Next

            Return True


        Catch ex As Exception
            ' Every failure, including the DataMember exception from BuildHeader and the "Compile
            ' Errors" exception above, reaches the caller as a plain Exception that carries only
            ' the message.
            Throw New Exception(ex.Message)
        End Try

    End Function

    Private Function Parse(ByVal Text As String, ByVal filename As String, ByVal options As VisualBasicParseOptions) As SyntaxTree
        ' The text is wrapped with UTF-8 encoding and a SHA-1 checksum; the file name is used only
        ' in diagnostic locations.
        Return SyntaxFactory.ParseSyntaxTree(Microsoft.CodeAnalysis.Text.SourceText.From(Text, Encoding.UTF8, Microsoft.CodeAnalysis.Text.SourceHashAlgorithm.Sha1), options, filename)
    End Function

    ''' <summary>
    ''' Only the module's opening and closing lines are written, so the module is empty.
    ''' </summary>
    Private Sub BuildCommonFunctions()

        sb.Append("Module CommonFunctions" & vbCrLf & vbCrLf)
      

        sb.Append(vbCrLf)
        sb.Append("End Module")
        sb.Append(vbCrLf)
        sb.Append(vbCrLf)


    End Sub

    ''' <summary>
    ''' Members are written in a fixed order: header members, area formulas, summary fields, then
    ''' formula fields. All of them share one class scope, so a column, local field, formula or
    ''' report with the same name as another member would make the generated code fail to compile.
    ''' </summary>
    Private Sub BuildReportClass(ByVal Report As Tortenix.Xperios.ViewModels.InsightReportBase, ByVal InsightDataProvider As DataSet)

        sb.Append("Friend Class __" & Report.Name & vbCrLf & vbCrLf)

        'IReportDocument Header
        BuildHeader(InsightDataProvider, Report)

        'Segment Property Code
        WriteSegmentPropertyCode(Report.Name, Report)

        'Segment Field Code
        WriteSegmentFieldCode(Report)

        'Formula Field Code
        WriteFormulaFieldCode(Report)

        'End Class
        sb.Append(vbCrLf)
        sb.Append("End Class")
        sb.Append(vbCrLf)
        sb.Append(vbCrLf)

    End Sub

    ''' <summary>
    ''' Writes the state fields, the report-document property, the cross-report properties, local
    ''' fields, one property per data column and the LoadDataItem method.
    ''' </summary>
    Private Sub BuildHeader(ByVal DataSource As DataSet, ByVal Report As InsightReportBase)

        If TypeOf Report Is InsightReport Then
            ' Only InsightReport classes get a __PageNo field; this class itself never writes to
            ' it.
            sb.Append(" Private __PageNo As Integer" + vbCrLf)
        End If

        ' __DataItem holds the last row given to LoadDataItem, and __CurBand holds the last band,
        ' which summary-field functions pass to SummaryFieldCallBack.
        sb.Append(" Private __DataItem As Object" + vbCrLf)
        sb.Append(" Private __CurBand As Object" + vbCrLf)
        sb.Append(vbCrLf)

        'Report Document Class Property
        If Report.isReport Then

            ' Only reports with isReport set get this property. WriteAreaFieldCode sends summary
            ' fields of other reports through their primary report's property instead, and nothing
            ' in this class assigns its value.
            sb.Append(" Private m___ReportDocumentClassInstance As Object" + vbCrLf)
            sb.Append(" Public Property __ReportDocumentClassInstance As Object" + vbCrLf)
            sb.Append("     Get" + vbCrLf)
            sb.Append("         Return m___ReportDocumentClassInstance" + vbCrLf)
            sb.Append("     End Get" + vbCrLf)
            sb.Append("     Set(ByVal value As Object)" + vbCrLf)
            sb.Append("         m___ReportDocumentClassInstance = value" + vbCrLf)
            sb.Append("     End Set" + vbCrLf)
            sb.Append(" End Property" & vbCrLf)

        End If

        'Reverse Link SubReport Property
        For Each SubReport As InsightReportBase In ReportList

            If Object.ReferenceEquals(SubReport, Report) = False Then

                sb.Append(" Private m___" + SubReport.Name + " as __" + SubReport.Name + vbCrLf)
                sb.Append(" Public Property " + SubReport.Name + " as __" + SubReport.Name + vbCrLf)
                sb.Append("     Get" + vbCrLf)
                sb.Append("         Return m___" + SubReport.Name + vbCrLf)
                sb.Append("     End Get" + vbCrLf)
                sb.Append("     Set(ByVal value As __" + SubReport.Name + ")" + vbCrLf)
                sb.Append("         m___" + SubReport.Name + " = value" + vbCrLf)
                sb.Append("     End Set" + vbCrLf)
                sb.Append(" End Property" + vbCrLf)

            End If


        Next

        sb.Append(vbCrLf)

        If TypeOf Report Is InsightReport Then
            ' Local field definitions exist only on InsightReport, so sub-report classes get none.
            BuildLocalClass(Report)
        End If

        'Report Database Properties
        Dim TablePropertyCode As String = ""


        ' With no DataSet, no column properties are written, and LoadDataItem only records the
        ' band and the row.
        If DataSource IsNot Nothing Then

            TablePropertyCode = Report.DataMember

            ' An empty DataMember selects a default table: table 0 for an InsightReport, and for
            ' other reports table 1 unless the set has only one table. With tables Orders and
            ' Lines, the primary report uses Orders and a sub-report uses Lines; with only Orders,
            ' both use Orders.
            If TablePropertyCode = "" Then
                If TypeOf Report Is InsightReport Then
                    TablePropertyCode = DataSource.Tables(0).TableName
                Else
                    If DataSource.Tables.Count = 1 Then
                        TablePropertyCode = DataSource.Tables(0).TableName
                    Else
                        TablePropertyCode = DataSource.Tables(1).TableName
                    End If
                End If
            End If

            ' An explicit DataMember must name an existing table; otherwise generation stops with
            ' an exception before anything is compiled.
            If DataSource.Tables.Contains(TablePropertyCode) = False Then
                Throw New Exception("Report " + Report.Name + " has an invalid DataMember property, the value specified does not exist in the dataset")
            End If


            ' Columns whose names start with "xml_" are skipped here and in LoadDataItem below;
            ' the two loops must keep the same filter, or LoadDataItem would assign properties
            ' that do not exist.
            For Each Column As DataColumn In DataSource.Tables(TablePropertyCode).Columns

                If Column.ColumnName.StartsWith("xml_") = False Then
                    Dim QueryTypeCode As String

                    ' Maps the column's CLR type to the type name used in the generated property.
                    ' DateTime columns and any type not listed are declared as Object.
                    If Column.DataType Is GetType(Boolean) Then
                        QueryTypeCode = "Boolean"
                    ElseIf Column.DataType Is GetType(Byte) Then
                        QueryTypeCode = "Byte"
                    ElseIf Column.DataType Is GetType(Char) Then
                        QueryTypeCode = "Char"
                    ElseIf Column.DataType Is GetType(DateTime) Then
                        QueryTypeCode = "Object"
                    ElseIf Column.DataType Is GetType(Decimal) Then
                        QueryTypeCode = "Decimal"
                    ElseIf Column.DataType Is GetType(Double) Then
                        QueryTypeCode = "Double"
                    ElseIf Column.DataType Is GetType(Short) Then
                        QueryTypeCode = "Int16"
                    ElseIf Column.DataType Is GetType(Integer) Then
                        QueryTypeCode = "Int32"
                    ElseIf Column.DataType Is GetType(Long) Then
                        QueryTypeCode = "Int64"
                    ElseIf Column.DataType Is GetType(SByte) Then
                        QueryTypeCode = "SByte"
                    ElseIf Column.DataType Is GetType(Single) Then
                        QueryTypeCode = "Single"
                    ElseIf Column.DataType Is GetType(String) Then
                        QueryTypeCode = "String"
                    ElseIf Column.DataType Is GetType(TimeSpan) Then
                        QueryTypeCode = "Timespan"
                    ElseIf Column.DataType Is GetType(UInt16) Then
                        QueryTypeCode = "UInt16"
                    ElseIf Column.DataType Is GetType(UInt32) Then
                        QueryTypeCode = "UInt32"
                    ElseIf Column.DataType Is GetType(UInt64) Then
                        QueryTypeCode = "UInt64"
                    ElseIf Column.DataType Is GetType(Byte()) Then
                        QueryTypeCode = "Byte()"
                    ElseIf Column.DataType Is GetType(Integer) Then
                        QueryTypeCode = "Integer"
                    Else
                        QueryTypeCode = "Object"

                    End If

                    ' Column names are used verbatim as identifiers and must be valid Visual Basic
                    ' names. For example, an Integer column Qty produces a field m_Qty and a
                    ' property Qty, both typed Int32.
                    sb.Append(" Private m_" + Column.ColumnName + " As " + QueryTypeCode + vbCrLf)
                    sb.Append(" Public Property " + Column.ColumnName + " as " + QueryTypeCode + vbCrLf)
                    sb.Append("     Get" + vbCrLf)
                    sb.Append("         Return m_" + Column.ColumnName + vbCrLf)
                    sb.Append("     End Get" + vbCrLf)
                    sb.Append("     Set(ByVal value As " + QueryTypeCode + ")" + vbCrLf)
                    sb.Append("         m_" + Column.ColumnName + " = value" + vbCrLf)
                    sb.Append("     End Set" + vbCrLf)
                    sb.Append(" End Property" + vbCrLf)

                End If
            Next
        End If

        sb.Append(vbCrLf)

        'Load Data Item Method
        sb.Append(" Public Sub LoadDataItem(ByVal DataItem as DataRow,Band as Object)")
        sb.Append(vbCrLf)
        sb.Append("     __CurBand=Band" & vbCrLf)
        sb.Append("     if __DataItem isnot DataItem then" + vbCrLf)
        sb.Append("         __DataItem=DataItem" + vbCrLf)

        If DataSource IsNot Nothing Then
            ' Uses the same table chosen above, so the assignments match the declared properties.
            For Each Column As DataColumn In DataSource.Tables(TablePropertyCode).Columns
                If Column.ColumnName.StartsWith("xml_") = False Then
                    ' Database nulls become type defaults: False for Boolean, 0 for numeric types,
                    ' an empty string for String and Char, and Nothing for the rest. A null
                    ' Decimal column Price therefore yields Price = 0.
                    sb.Append("         If DataItem(" + Chr(34) + Column.ColumnName + Chr(34) + ") is dbnull.value then" + vbCrLf)

                    If Column.DataType Is GetType(Boolean) Then
                        sb.Append("             " + Column.ColumnName + " = False" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Byte) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Char) Then
                        sb.Append("             " + Column.ColumnName + " = " + Chr(34) + Chr(34) + vbCrLf)
                    ElseIf Column.DataType Is GetType(DateTime) Then
                        sb.Append("             " + Column.ColumnName + " = Nothing" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Decimal) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Double) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Short) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Integer) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Long) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(SByte) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Single) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(String) Then
                        sb.Append("             " + Column.ColumnName + " = " + Chr(34) + Chr(34) + vbCrLf)
                    ElseIf Column.DataType Is GetType(TimeSpan) Then
                        sb.Append("             " + Column.ColumnName + " = Nothing" + vbCrLf)
                    ElseIf Column.DataType Is GetType(UInt16) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(UInt32) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(UInt64) Then
                        sb.Append("             " + Column.ColumnName + " = 0" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Byte()) Then
                        sb.Append("             " + Column.ColumnName + " = Nothing" + vbCrLf)
                    ElseIf Column.DataType Is GetType(Integer) Then
                        sb.Append("             " + Column.ColumnName + " = Nothing" + vbCrLf)
                    Else
                        sb.Append("             " + Column.ColumnName + " = Nothing" + vbCrLf)
                    End If
                    sb.Append("         else" & vbCrLf)
                    ' Non-null values are assigned straight from the row and converted implicitly
                    ' to the property type.
                    sb.Append("             " + Column.ColumnName + " = DataItem(" + Chr(34) + Column.ColumnName + Chr(34) + ")" + vbCrLf)
                    sb.Append("         End If" + vbCrLf)
                End If
            Next
        End If

        ' Closes the generated check that the row changed, so the column copies above run only for
        ' a new row.
        sb.Append("     End If" + vbCrLf)
        sb.Append(vbCrLf)
        sb.Append(" End Sub" + vbCrLf)
        sb.Append(vbCrLf)

        sb.Append(vbCrLf)

    End Sub

    ''' <summary>
    ''' Writes every local field definition twice: first as backing fields with initializers, then
    ''' as properties. Both loops walk the same keys, so each field gets a matching property.
    ''' </summary>
    Private Sub BuildLocalClass(ByVal Report As InsightReport)
        'Local Fields
        For Each LocalFieldName As String In Report.LocalFieldDefinitions.Keys()

            Dim Qualifier = Report.LocalFieldDefinitions(LocalFieldName)
            ' The declared type is the full CLR name from Type.ToString, such as System.Int32.
            sb.Append(" Private m_" & LocalFieldName & " as " & Qualifier.DataType.ToString & " = ")

            ' DateTime, Guid and String values are written through toQuotedString. Other values
            ' are appended with their ToString text, so a value of 5 produces "= 5", and a missing
            ' value produces "= Nothing".
            If Qualifier.DataType Is GetType(DateTime) Or Qualifier.DataType Is GetType(Guid) Or Qualifier.DataType Is GetType(String) Then
                sb.Append(Qualifier.toQuotedString)
            Else
                If Qualifier.DataValue Is Nothing Then
                    sb.Append("Nothing")
                Else
                    sb.Append(Qualifier.DataValue)
                End If
            End If

            sb.Append(vbCrLf)

        Next

        sb.Append(vbCrLf)

        'Local Field Properties
        For Each LocalFieldName As String In Report.LocalFieldDefinitions.Keys()
            Dim Qualifier = Report.LocalFieldDefinitions(LocalFieldName)
            sb.Append(" Public Property " & LocalFieldName & " as " & Qualifier.DataType.ToString & vbCrLf)
            sb.Append("     Get" & vbCrLf)
            sb.Append("         Return m_" + LocalFieldName + vbCrLf)
            sb.Append("     End Get" & vbCrLf)
            sb.Append("     Set(ByVal value As " & Qualifier.DataType.ToString & ")" + vbCrLf)
            sb.Append("         m_" + LocalFieldName + " = value" + vbCrLf)
            sb.Append("     End Set" & vbCrLf)
            sb.Append(" End Property" + vbCrLf)
            sb.Append(vbCrLf)
        Next

        sb.Append(vbCrLf)
        sb.Append(vbCrLf)

    End Sub

    ''' <summary>
    ''' Visits the page header and footer (InsightReport only), the header, the footer, only the
    ''' first Details area, and then each child band recursively. WriteSegmentFieldCode and
    ''' FindSubReports walk the same areas in the same order.
    ''' </summary>
    Private Sub WriteSegmentPropertyCode(ByVal ReportName As String, ByVal Segment As SegmentBase)

        If TypeOf (Segment) Is InsightReport Then
            WriteAreaPropertyCode(ReportName, CType(Segment, InsightReport).PageHeader)
            WriteAreaPropertyCode(ReportName, CType(Segment, InsightReport).PageFooter)
        End If

        'Header/Footer
        WriteAreaPropertyCode(ReportName, Segment.Header)
        WriteAreaPropertyCode(ReportName, Segment.Footer)

        'Details Code
        If Segment.Details.Count <> 0 Then
            WriteAreaPropertyCode(ReportName, Segment.Details.Item(0))
        End If

        For Each ChildBand As Band In Segment.ChildBands
            WriteSegmentPropertyCode(ReportName, ChildBand)
        Next

    End Sub

    ''' <summary>
    ''' Reflection on the declared type AreaBase, not the runtime type, picks every public property
    ''' whose type derives directly from BaseFormula. Each such property must hold a formula object,
    ''' since its DataType and FormulaText are read without a null check.
    ''' </summary>
    Private Sub WriteAreaPropertyCode(ByVal ReportName As String, ByVal Area As AreaBase)
        'Area Code
        For Each AreaProperty As PropertyInfo In GetType(AreaBase).GetProperties()
            If AreaProperty.PropertyType.BaseType Is GetType(BaseFormula) Then

                Dim AreaFormula As BaseFormula = CType(GetType(AreaBase).GetProperty(AreaProperty.Name).GetValue(Area, Nothing), BaseFormula)

                WriteFormula(ReportName, Area.Name, AreaProperty.Name, AreaFormula.DataType, AreaFormula.FormulaText)

            End If
        Next

        ' The same scan runs on each SubArea and each of its DisplayObjects, so formulas are named
        ' after the element that owns them.
        For Each SubAreaItem As SubArea In Area.SubAreas

            'SubArea Property
            For Each SubAreaProperty As PropertyInfo In GetType(SubArea).GetProperties()
                If SubAreaProperty.PropertyType.BaseType Is GetType(BaseFormula) Then

                    Dim SubAreaFormula As BaseFormula = CType(GetType(SubArea).GetProperty(SubAreaProperty.Name).GetValue(SubAreaItem, Nothing), BaseFormula)
                    WriteFormula(ReportName, SubAreaItem.Name, SubAreaProperty.Name, SubAreaFormula.DataType, SubAreaFormula.FormulaText)

                End If
            Next

            'DisplayObject Property
            For Each DisplayObjectItem As DisplayObject In SubAreaItem.DisplayObjects

                For Each DisplayObjectProperty As PropertyInfo In GetType(DisplayObject).GetProperties()
                    If DisplayObjectProperty.PropertyType.BaseType Is GetType(BaseFormula) Then

                        Dim DislayObjectFormula As BaseFormula = CType(GetType(DisplayObject).GetProperty(DisplayObjectProperty.Name).GetValue(DisplayObjectItem, Nothing), BaseFormula)

                        WriteFormula(ReportName, DisplayObjectItem.Name, DisplayObjectProperty.Name, DislayObjectFormula.DataType, DislayObjectFormula.FormulaText)


                    End If
                Next

            Next

        Next
    End Sub

    ''' <summary>
    ''' Turns one formula into a member of the current report class, named ElementName_PropertyName,
    ''' or just ElementName when PropertyName is empty.
    ''' </summary>
    Private Sub WriteFormula(ByVal ReportName As String, ByVal ElementName As String, ByVal PropertyName As String, ByVal DataType As System.Type, ByVal FormulaText As String)

        ' And evaluates all three comparisons. Only when report, element and property all match
        ' the values recorded by TestFormula are the tested type and text used.
        If m_ReportName = ReportName And m_ElementName = ElementName And m_PropertyName = PropertyName Then
            DataType = m_DataType
            FormulaText = m_FormulaText
        End If


        ' An empty formula produces no member at all.
        If FormulaText <> "" Then

            If PropertyName = "" Then
                sb.Append(" Public Function " + ElementName + " as ")
            Else
                If PropertyName = "PropertySetter" Then
                    ' A PropertySetter formula becomes a Sub that takes the display object and
                    ' wraps the text in a With block, so the formula can set members with ".Name =
                    ' value" syntax.
                    sb.Append(" Public Sub " + ElementName + "_" + PropertyName + "(DisplayObject as Object)" + vbCrLf)
                    sb.Append("     With DisplayObject" + vbCrLf)
                Else
                    sb.Append(" Public Function " + ElementName + "_" + PropertyName + " as ")
                End If


            End If

            ' The return-type mapping differs from the column mapping in BuildHeader: every
            ' integer width becomes Int64, and Single becomes Double. A Boolean formula Visible on
            ' element Total with text "Return Qty > 0" becomes Function Total_Visible as Boolean
            ' with that single line as its body.
            If PropertyName <> "PropertySetter" Then
                If DataType Is GetType(Boolean) Then
                    sb.Append("Boolean" + vbCrLf)
                ElseIf DataType Is GetType(Byte) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(Char) Then
                    sb.Append("Char" + vbCrLf)
                ElseIf DataType Is GetType(DateTime) Then
                    sb.Append("Object" + vbCrLf)
                ElseIf DataType Is GetType(Decimal) Then
                    sb.Append("Decimal" + vbCrLf)
                ElseIf DataType Is GetType(Double) Then
                    sb.Append("Double" + vbCrLf)
                ElseIf DataType Is GetType(Short) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(Integer) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(Long) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(SByte) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(Single) Then
                    sb.Append("Double" + vbCrLf)
                ElseIf DataType Is GetType(String) Then
                    sb.Append("String" + vbCrLf)
                ElseIf DataType Is GetType(TimeSpan) Then
                    sb.Append("Timespan" + vbCrLf)
                ElseIf DataType Is GetType(UInt16) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(UInt32) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(UInt64) Then
                    sb.Append("Int64" + vbCrLf)
                ElseIf DataType Is GetType(Byte()) Then
                    sb.Append("Byte()" + vbCrLf)
                ElseIf DataType Is GetType(Integer) Then
                    sb.Append("Integer" + vbCrLf)
                Else
                    sb.Append("Object" + vbCrLf)
                End If
            End If


            ' The formula text is inserted verbatim as the body, so it must consist of complete
            ' statements, including Return for functions.
            sb.Append("     " + FormulaText + vbCrLf)

            If PropertyName = "PropertySetter" Then
                sb.Append("     End With" + vbCrLf)
                sb.Append(" End Sub" + vbCrLf)
            Else
                sb.Append(" End Function" + vbCrLf)

            End If

            sb.Append(vbCrLf)


        End If

    End Sub

    ''' <summary>
    ''' Walks the same areas as WriteSegmentPropertyCode, but writes summary-field functions
    ''' instead.
    ''' </summary>
    Private Sub WriteSegmentFieldCode(ByVal Segment As SegmentBase)

        If TypeOf (Segment) Is InsightReport Then
            WriteAreaFieldCode(CType(Segment, InsightReport).PageHeader)
            WriteAreaFieldCode(CType(Segment, InsightReport).PageFooter)
        End If

        'Header/Footer
        WriteAreaFieldCode(Segment.Header)
        WriteAreaFieldCode(Segment.Footer)

        'Details Code
        If Segment.Details.Count <> 0 Then
            WriteAreaFieldCode(Segment.Details.Item(0))
        End If

        For Each ChildBand As Band In Segment.ChildBands
            WriteSegmentFieldCode(ChildBand)
        Next

    End Sub

    ''' <summary>
    ''' Only display objects of type SummaryField produce code here; the Select Case ignores all
    ''' other types.
    ''' </summary>
    Private Sub WriteAreaFieldCode(ByVal Area As AreaBase)
        For Each SubAreaItem As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubAreaItem.DisplayObjects

                Select Case DisplayObject.DisplayObjectType
                    Case DisplayObjectTypeEnum.SummaryField
                        ' The value is computed by a late-bound SummaryFieldCallBack call on an
                        ' Object-typed property and returned as Double.
                        sb.Append(" Public Function " + DisplayObject.Name + " as Double" + vbCrLf)

                        If Area.Report.isReport Then
                            sb.Append("     Return __ReportDocumentClassInstance.SummaryFieldCallBack(__CurBand,""" + DisplayObject.Name + """)" + vbCrLf)
                        Else
                            ' A report without isReport calls back through the primary report's
                            ' property. For a summary SubTotal in a sub-report whose primary is
                            ' Main, the text is "Return
                            ' Main.__ReportDocumentClassInstance.SummaryFieldCallBack(__CurBand,"SubTotal")",
                            ' which works only after the wiring in CompileRoslyn.
                            sb.Append("     Return " + Area.Report.PrimaryReport.Name + ".__ReportDocumentClassInstance.SummaryFieldCallBack(__CurBand,""" + DisplayObject.Name + """)" + vbCrLf)
                        End If


                        sb.Append(" End Function" + vbCrLf)
                        sb.Append(vbCrLf)

                End Select
            Next
        Next

 
    End Sub

    ''' <summary>
    ''' Each formula field definition becomes a function whose return type is the full CLR type
    ''' name. Unlike WriteFormula, a function is written even when the formula text is empty.
    ''' </summary>
    Private Sub WriteFormulaFieldCode(ByVal Report As InsightReportBase)

        For Each FormulaField As String In Report.FormulaFieldDefinitions.Keys

            Dim FormulaFieldDefinitionItem As FormulaFieldDefinition = Report.FormulaFieldDefinitions(FormulaField)

            Dim DataTypeProperty As System.Type = FormulaFieldDefinitionItem.DataType
            Dim FormulaProperty As String = FormulaFieldDefinitionItem.Formula

            ' The override matches on report and element name only; the tested property name is
            ' not compared here.
            If m_ReportName = Report.Name And m_ElementName = FormulaField Then
                DataTypeProperty = m_DataType
                FormulaProperty = m_FormulaText
            End If

            sb.Append(" Public Function " + FormulaField + " as " + DataTypeProperty.ToString() + vbCrLf)
            sb.Append("     " + FormulaProperty + vbCrLf)
            sb.Append(" End Function" + vbCrLf)
            sb.Append(vbCrLf)
        Next

    End Sub

    ''' <summary>
    ''' Uses the same traversal as the code writers, so sub-reports placed in Details areas after
    ''' the first one are not collected.
    ''' </summary>
    Private Sub FindSubReports(ByVal Segment As SegmentBase)

        If TypeOf (Segment) Is InsightReport Then
            FindSubReport(CType(Segment, InsightReport).PageHeader)
            FindSubReport(CType(Segment, InsightReport).PageFooter)
        End If

        'Header/Footer
        FindSubReport(Segment.Header)
        FindSubReport(Segment.Footer)

        'Details Code
        If Segment.Details.Count <> 0 Then
            FindSubReport(Segment.Details.Item(0))
        End If

        For Each ChildBand As Band In Segment.ChildBands
            FindSubReports(ChildBand)
        Next

    End Sub

    ''' <summary>
    ''' Each SubReport display object adds its report to ReportList and recurses into it, which
    ''' gives a depth-first order. The same report object placed twice would be added twice and get
    ''' two classes with the same name.
    ''' </summary>
    Private Sub FindSubReport(ByVal Area As AreaBase)
        For Each SubAreaItem As SubArea In Area.SubAreas
            For Each DisplayObject As DisplayObject In SubAreaItem.DisplayObjects

                Select Case DisplayObject.DisplayObjectType


                    Case DisplayObjectTypeEnum.SubReport
                        Dim subReportItem As SubReport = CType(DisplayObject, SubReport)
                        ReportList.Add(subReportItem.InsightSubReport)
                        FindSubReports(subReportItem.InsightSubReport)


                End Select
            Next
        Next

    End Sub

End Class
