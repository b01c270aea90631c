' Builds Visual Basic source with one evaluation class per report and subreport, compiles it in
' memory, and links the resulting instances to each other. Compile walks the report tree to fill
' ReportList and emits a shared module. It then emits one class per report holding data-column
' properties, a LoadDataRow method, formula functions and summary-field functions. After
' compiling, it creates each class by the name "__" plus the report name and sets every instance's
' properties that point to the other reports. TestFormula sets the m_ fields so one formula's type
' and text are swapped in during generation, and clears them afterwards.
Imports System
Imports System.CodeDom.Compiler
Imports System.Text
Imports System.Reflection
Imports Tortenix.Core

Public Class InsightCompiler
    ''' <summary>
    ''' Holds the primary report first, then each subreport in depth-first discovery order. It is
    ''' rebuilt on every Compile and read by BuildHeader to emit the cross-report properties, so it
    ''' must be complete before any class is generated.
    ''' </summary>
    Dim ReportList As New List(Of InsightReportBase)
    ''' <summary>
    ''' Stays Nothing until the first Compile, which is why SourceCode returns an empty string
    ''' before then.
    ''' </summary>
    Dim sb As StringBuilder
    ''' <summary>
    ''' Replaced by the compiler's error collection on each compile that reaches the compiler,
    ''' including successful ones with a count of zero; left unchanged if generation throws first.
    ''' </summary>
    Dim m_oCompilerErrors As New CompilerErrorCollection
    ''' <summary>
    ''' These five fields identify and supply a single formula to substitute; they hold values only
    ''' while TestFormula is running and are Nothing otherwise.
    ''' </summary>
    Dim m_ElementName As String
    Dim m_PropertyName As String
    Dim m_DataType As Type
    Dim m_FormulaText As String
    Dim m_ReportName As String
    Public ReadOnly Property CompilerErrors() As CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
    End Property

    Public ReadOnly Property SourceCode() As String
        Get
            If sb Is Nothing Then
                Return ""
            End If
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' Compiles the whole primary report with one formula replaced, so the formula is checked
    ''' against all generated classes. Report may be a subreport: its Name keys the substitution,
    ''' while compilation always starts from its PrimaryReport. Compile's Boolean comes back boxed,
    ''' and failures arrive as exceptions.
    ''' </summary>
    Public Function TestFormula(ByVal DataSource As DataSet, ByVal Report As InsightReportBase, ByVal ElementName As String, ByVal PropertyName As String, ByVal DataType As Type, ByVal FormulaText As String) As Object
        m_ReportName = Report.Name
        m_ElementName = ElementName
        m_PropertyName = PropertyName
        m_DataType = DataType
        m_FormulaText = FormulaText
        ' The Finally clears the substitution even when compilation throws; otherwise a later
        ' plain Compile would still use the tested formula.
        Try
            Return Compile(DataSource, Report.PrimaryReport)
        Finally
            m_ReportName = Nothing
            m_ElementName = Nothing
            m_PropertyName = Nothing
            m_DataType = Nothing
            m_FormulaText = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True on success; generation or compiler errors surface as an Exception, with details
    ''' left in CompilerErrors. Each report's EvaluateClassInstance is replaced with a fresh
    ''' instance.
    ''' </summary>
    Public Function Compile(ByVal DataSource As DataSet, ByVal Report As InsightReport) As Boolean
        Dim df As New Microsoft.VisualBasic.VBCodeProvider
        Dim params As New CompilerParameters
        Dim results As CompilerResults
        Dim asm As Assembly
        Dim instance As Object = Nothing
        Dim ri As Object = Nothing

        ' System.Data supplies DataRow for the generated classes, and System.Windows.Forms
        ' supplies the RichTextBox used by ConvertFromRTF.
        params.ReferencedAssemblies.Add("system.dll")
        params.ReferencedAssemblies.Add("system.data.dll")
        params.ReferencedAssemblies.Add("system.xml.dll")
        params.ReferencedAssemblies.Add("system.windows.forms.dll")
        params.ReferencedAssemblies.Add("microsoft.visualbasic.dll")

        ' A library compiled in memory is loaded straight into the current process, so
        ' CreateInstance can be called on it without a file.
        params.CompilerOptions = "/t:library"
        params.GenerateInMemory = True

        ' A new builder on every call makes SourceCode show only the source of this compile.
        sb = New StringBuilder("")

        ' ReportList must be fully built before any class is generated, because each class header
        ' declares a property for every other report.
        ReportList.Clear()
        ReportList.Add(Report)

        FindSubReports(Report)

        sb.Append("Imports System" & vbCrLf)
        sb.Append("Imports System.Data" & vbCrLf)
        sb.Append("Imports microsoft.visualbasic" & vbCrLf)
        sb.Append(vbCrLf)
        ' The module is emitted once, ahead of all report classes, so every class can call
        ' ConvertFromRTF.
        BuildCommonFunctions()
        For Each rpt As InsightReportBase In ReportList
            BuildReportClass(rpt, DataSource)
        Next

        Try

            results = df.CompileAssemblyFromSource(params, sb.ToString)

            m_oCompilerErrors = results.Errors
            If results.Errors.Count <> 0 Then
                ' This exception is caught below and rethrown, so callers see the message "Compile
                ' Errors" and must read CompilerErrors for the details.
                Throw New Exception("Compile Errors")
            Else
                asm = results.CompiledAssembly
                For Each rpt As InsightReportBase In ReportList
                    ' The names match the "Friend Class __" + Report.Name emitted by BuildHeader;
                    ' CreateInstance uses the parameterless constructor.
                    rpt.EvaluateClassInstance = asm.CreateInstance("__" & rpt.Name)
                Next
                ' This second pass runs only after every instance exists, so each one can be
                ' pointed at all the others. For example, a primary report P with subreports A and
                ' B gives P links to A and B, A links to P and B, and B links to P and A, which is
                ' six assignments.
                For Each rpt1 As InsightReportBase In ReportList
                    Dim ritype As Type = rpt1.EvaluateClassInstance.GetType
                    For Each rpt2 As InsightReportBase In ReportList
                        If rpt2 IsNot rpt1 Then
                            Dim rtype As PropertyInfo = ritype.GetProperty(rpt2.Name)
                            rtype.SetValue(rpt1.EvaluateClassInstance, rpt2.EvaluateClassInstance, Nothing)
                        End If
                    Next
                Next
            End If
            Return True
        Catch ex1 As Exception
            ' Only the message is carried over; the original exception's type and stack trace are
            ' not passed on to the caller.
            Throw New Exception(ex1.Message)
        End Try
    End Function

    ''' <summary>
    ''' Emits a module whose ConvertFromRTF turns RTF into plain text. It creates one RichTextBox on
    ''' first use and reuses it for every later call.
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
    ''' BuildHeader opens the class and this method closes it, so all of the class's members must be
    ''' written between those two steps.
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

    Private Sub BuildHeader(ByVal DataSource As DataSet, ByVal Report As InsightReportBase)
        ' Class names are "__" plus the report name, so report names must be valid identifier
        ' text.
        sb.Append("Friend Class __" & Report.Name & vbCrLf & vbCrLf)
        ' Only the primary report, being the InsightReport, gets a page-number field and local
        ' fields.
        If TypeOf Report Is InsightReport Then
            sb.Append(" Private __PageNo As Integer" & vbCrLf)
        End If
        sb.Append(" Private __DataRow As DataRow" & vbCrLf)
        sb.Append(" Private __CurBand As Object" & vbCrLf)
        sb.Append(vbCrLf)
        ' Only a report with isReport set holds the report document reference; subreport classes
        ' reach it through the property named after the primary report.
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
        ' Each other report gets a typed property named after it, which lets generated code access
        ' members of another report's class through that name; Compile fills these properties
        ' after instantiation.
        For Each subreport As InsightReportBase In ReportList
            If subreport IsNot Report Then
                sb.Append(" Private m___" & subreport.Name & " as __" & subreport.Name & vbCrLf)
                sb.Append(" Public Property " & subreport.Name & " as __" & subreport.Name & vbCrLf)
                sb.Append("     Get" & vbCrLf)
                sb.Append("         Return m___" & subreport.Name & vbCrLf)
                sb.Append("     End Get" & vbCrLf)
                sb.Append("     Set(ByVal value As __" & subreport.Name & ")" & vbCrLf)
                sb.Append("         m___" & subreport.Name & " = value" & vbCrLf)
                sb.Append("     End Set" & vbCrLf)
                sb.Append(" End Property" & vbCrLf)
            End If
        Next
        sb.Append(vbCrLf)
        If TypeOf Report Is InsightReport Then
            BuildLocalClass(Report)
        End If
        ' When there is no DataSource, ds stays empty: no column properties are written and
        ' LoadDataRow only stores the row and band.
        Dim ds As String = ""
        If DataSource IsNot Nothing Then
            ds = Report.DataMember
            ' When DataMember is empty, the primary report uses table 0. A subreport uses table 1
            ' if the dataset has two or more tables, and table 0 otherwise. For example, with
            ' tables Orders and Lines, a subreport binds to Lines.
            If ds = "" Then
                If TypeOf Report Is InsightReport Then
                    ds = DataSource.Tables(0).TableName
                Else
                    If DataSource.Tables.Count = 1 Then
                        ds = DataSource.Tables(0).TableName
                    Else
                        ds = DataSource.Tables(1).TableName
                    End If
                End If
            End If
            ' An unknown table name fails here, before any compilation is attempted.
            If Not DataSource.Tables.Contains(ds) Then
                Throw New Exception("Report " & Report.Name & " has an invalid DataMember property, the value specified does not exist in the dataset")
            End If
            For Each dc As DataColumn In DataSource.Tables(ds).Columns
                ' Columns prefixed with "xml_" are skipped both here and in LoadDataRow, so they
                ' get neither a property nor a load step.
                If Not dc.ColumnName.StartsWith("xml_") Then
                    Dim vbType As String = ""
                    If dc.DataType Is GetType(Boolean) Then
                        vbType = "Boolean"
                    ElseIf dc.DataType Is GetType(Byte) Then
                        vbType = "Byte"
                    ElseIf dc.DataType Is GetType(Char) Then
                        vbType = "Char"
                    ElseIf dc.DataType Is GetType(DateTime) Then
                        ' A DateTime column becomes an Object property, so the Nothing assigned
                        ' for a null date in LoadDataRow stays Nothing instead of turning into the
                        ' default Date.
                        vbType = "Object"
                    ElseIf dc.DataType Is GetType(Decimal) Then
                        vbType = "Decimal"
                    ElseIf dc.DataType Is GetType(Double) Then
                        vbType = "Double"
                    ElseIf dc.DataType Is GetType(Int16) Then
                        vbType = "Int16"
                    ElseIf dc.DataType Is GetType(Int32) Then
                        vbType = "Int32"
                    ElseIf dc.DataType Is GetType(Int64) Then
                        vbType = "Int64"
                    ElseIf dc.DataType Is GetType(SByte) Then
                        vbType = "SByte"
                    ElseIf dc.DataType Is GetType(Single) Then
                        vbType = "Single"
                    ElseIf dc.DataType Is GetType(String) Then
                        vbType = "String"
                    ElseIf dc.DataType Is GetType(System.TimeSpan) Then
                        vbType = "Timespan"
                    ElseIf dc.DataType Is GetType(UInt16) Then
                        vbType = "UInt16"
                    ElseIf dc.DataType Is GetType(UInt32) Then
                        vbType = "UInt32"
                    ElseIf dc.DataType Is GetType(UInt64) Then
                        vbType = "UInt64"
                    ElseIf dc.DataType Is GetType(Byte()) Then
                        vbType = "Byte()"
                    ElseIf dc.DataType Is GetType(Integer) Then
                        vbType = "Integer"
                    Else
                        vbType = "Object"
                    End If
                    ' Column names become identifiers verbatim, so a name that is not a valid VB
                    ' identifier produces a compiler error.
                    sb.Append(" Private m_" & dc.ColumnName & " As " & vbType & vbCrLf)
                    sb.Append(" Public Property " & dc.ColumnName & " as " & vbType & vbCrLf)
                    sb.Append("     Get" & vbCrLf)
                    sb.Append("         Return m_" & dc.ColumnName & vbCrLf)
                    sb.Append("     End Get" & vbCrLf)
                    sb.Append("     Set(ByVal value As " & vbType & ")" & vbCrLf)
                    sb.Append("         m_" & dc.ColumnName & " = value" & vbCrLf)
                    sb.Append("     End Set" & vbCrLf)
                    sb.Append(" End Property" & vbCrLf)
                End If
            Next
        End If
        sb.Append(vbCrLf)
        ' Generated LoadDataRow always records the band that summary functions pass back. It
        ' reloads the column properties only when a different DataRow object is passed, so
        ' repeated calls with the same row do not reload the fields.
        sb.Append(" Public Sub LoadDataRow(ByVal DataRow as DataRow,Band as Object)")
        sb.Append(vbCrLf)
        sb.Append("     __CurBand=Band" & vbCrLf)
        sb.Append("     if __DataRow isnot DataRow then" & vbCrLf)
        sb.Append("         __DataRow=DataRow" & vbCrLf)
        If DataSource IsNot Nothing Then
            For Each dc As DataColumn In DataSource.Tables(ds).Columns
                If Not dc.ColumnName.StartsWith("xml_") Then
                    ' A null column value gets a type-based default: False, 0, an empty string, or
                    ' Nothing.
                    sb.Append("         If DataRow!" & dc.ColumnName & " is dbnull.value then" & vbCrLf)
                    If dc.DataType Is GetType(Boolean) Then
                        sb.Append("             " & dc.ColumnName & " = False" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Byte) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Char) Then
                        sb.Append("             " & dc.ColumnName & " = """"" & vbCrLf)
                    ElseIf dc.DataType Is GetType(DateTime) Then
                        sb.Append("             " & dc.ColumnName & " = Nothing" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Decimal) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Double) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Int16) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Int32) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Int64) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(SByte) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Single) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(String) Then
                        sb.Append("             " & dc.ColumnName & " = """"" & vbCrLf)
                    ElseIf dc.DataType Is GetType(System.TimeSpan) Then
                        sb.Append("             " & dc.ColumnName & " = Nothing" & vbCrLf)
                    ElseIf dc.DataType Is GetType(UInt16) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(UInt32) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(UInt64) Then
                        sb.Append("             " & dc.ColumnName & " = 0" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Byte()) Then
                        sb.Append("             " & dc.ColumnName & " = Nothing" & vbCrLf)
                    ElseIf dc.DataType Is GetType(Integer) Then
                        sb.Append("             " & dc.ColumnName & " = Nothing" & vbCrLf)
                    Else
                        sb.Append("             " & dc.ColumnName & " = Nothing" & vbCrLf)
                    End If
                    sb.Append("         else" & vbCrLf)
                    ' The value is read with late-bound DataRow!Column access and implicitly
                    ' converted to the property's type.
                    sb.Append("             " & dc.ColumnName & " = " & "DataRow!" & dc.ColumnName & vbCrLf)
                    sb.Append("         End If" & vbCrLf)
                End If
            Next
        End If
        sb.Append("     End If" & vbCrLf)
        sb.Append(vbCrLf)
        sb.Append(" End Sub" & vbCrLf)
        sb.Append(vbCrLf)
        ' Formula fields are written after LoadDataRow, inside the same class, so they can read
        ' the loaded column properties.
        WriteFormulaFieldCode(Report)
        sb.Append(vbCrLf)
    End Sub

    ''' <summary>
    ''' Each local field becomes a private field with an initializer plus a public property. The
    ''' type comes from Type.ToString, so it is a full name such as System.Int32.
    ''' </summary>
    Private Sub BuildLocalClass(ByVal Report As InsightReport)
        For Each lkey As String In Report.LocalFieldDefinitions.Keys
            Dim lfd As LocalFieldDefinition = Report.LocalFieldDefinitions.Item(lkey)
            sb.Append(" Private m_" & lkey & " as " & lfd.DataType.ToString & " = ")
            ' DateTime, Guid and String initializers use toQuotedString; other types insert
            ' DataValue's text directly. For example, an Int32 field Count holding 5 produces
            ' "Private m_Count as System.Int32 = 5".
            If lfd.DataType Is GetType(DateTime) Or lfd.DataType Is GetType(Guid) Or lfd.DataType Is GetType(String) Then
                sb.Append(lfd.toQuotedString)
            Else
                If lfd.DataValue Is Nothing Then
                    sb.Append("Nothing")
                Else
                    sb.Append(lfd.DataValue)
                End If
            End If
            sb.Append(vbCrLf)
        Next
        sb.Append(vbCrLf)
        For Each lkey As String In Report.LocalFieldDefinitions.Keys
            Dim lfd As LocalFieldDefinition = Report.LocalFieldDefinitions.Item(lkey)
            sb.Append(" Public Property " & lkey & " as " & lfd.DataType.ToString & vbCrLf)
            sb.Append("     Get" & vbCrLf)
            sb.Append("         Return m_" & lkey & vbCrLf)
            sb.Append("     End Get" & vbCrLf)
            sb.Append("     Set(ByVal value As " & lfd.DataType.ToString & ")" & vbCrLf)
            sb.Append("         m_" & lkey & " = value" & vbCrLf)
            sb.Append("     End Set" & vbCrLf)
            sb.Append(" End Property" & vbCrLf)
            sb.Append(vbCrLf)
        Next
        sb.Append(vbCrLf)
        sb.Append(vbCrLf)
    End Sub

    ''' <summary>
    ''' Visits the page header and footer only for the primary report, then the segment's header,
    ''' footer and only its first detail, then recurses into child bands. WriteSegmentFieldCode and
    ''' FindSubReports use the same walk.
    ''' </summary>
    Private Sub WriteSegmentPropertyCode(ByVal ReportName As String, ByVal Segment As SegmentBase)
        'Synopsis : Write out all of report level codes

        If TypeOf Segment Is InsightReport Then
            WriteAreaPropertyCode(ReportName, CType(Segment, InsightReport).PageHeader)
            WriteAreaPropertyCode(ReportName, CType(Segment, InsightReport).PageFooter)
        End If
        WriteAreaPropertyCode(ReportName, Segment.Header)
        WriteAreaPropertyCode(ReportName, Segment.Footer)
        If Segment.Details.Count <> 0 Then
            WriteAreaPropertyCode(ReportName, Segment.Details(0))
        End If
        For Each band As Band In Segment.ChildBands
            WriteSegmentPropertyCode(ReportName, band)
        Next
    End Sub

    ''' <summary>
    ''' Uses reflection to find the formula properties of the area, of each sub-area, and of each
    ''' display object, and passes each one's text and type to WriteFormula under the owning
    ''' element's name.
    ''' </summary>
    Private Sub WriteAreaPropertyCode(ByVal ReportName As String, ByVal Area As AreaBase)
        'Synopsis : Write out all of area level codes

        For Each pi As PropertyInfo In GetType(AreaBase).GetProperties
            Dim ptype As Type = pi.PropertyType
            ' Only a property whose type's immediate base type is BaseFormula is treated as a
            ' formula.
            If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
                Dim bf As BaseFormula = GetType(AreaBase).GetProperty(pi.Name).GetValue(Area, Nothing)
                WriteFormula(ReportName, Area.Name, pi.Name, bf.DataType, bf.FormulaText)
            End If
        Next
        For Each sa As SubArea In Area.SubAreas
            For Each pi As PropertyInfo In GetType(SubArea).GetProperties
                Dim ptype As Type = pi.PropertyType
                If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
                    Dim bf As BaseFormula = GetType(SubArea).GetProperty(pi.Name).GetValue(sa, Nothing)
                    WriteFormula(ReportName, sa.Name, pi.Name, bf.DataType, bf.FormulaText)
                End If
            Next
            For Each disobj As DisplayObject In sa.DisplayObjects
                For Each pi As PropertyInfo In GetType(DisplayObject).GetProperties
                    Dim ptype As Type = pi.PropertyType
                    If pi.PropertyType.BaseType Is GetType(BaseFormula) Then
                        Dim bf As BaseFormula = GetType(DisplayObject).GetProperty(pi.Name).GetValue(disobj, Nothing)
                        WriteFormula(ReportName, disobj.Name, pi.Name, bf.DataType, bf.FormulaText)
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Nothing is emitted for an empty formula. The method is named after the element alone when
    ''' there is no property name, and after the element and property joined by "_" otherwise.
    ''' </summary>
    Private Sub WriteFormula(ByVal ReportName As String, ByVal ElementName As String, ByVal PropertyName As String, ByVal DataType As System.Type, ByVal FormulaText As String)
        'Synopsis : Write out a formula method

        If m_ReportName = ReportName And m_ElementName = ElementName And m_PropertyName = PropertyName Then
            DataType = m_DataType
            FormulaText = m_FormulaText
        End If

        If FormulaText <> "" Then
            If PropertyName = "" Then
                'Report Field Function
                sb.Append(" Public Function " & ElementName & " as ")
            Else
                ' A PropertySetter becomes a Sub that takes the display object and wraps the
                ' formula in a With block, so the formula can assign members of that object.
                If PropertyName = "PropertySetter" Then
                    'Property Setter, all property setters for this element are put into one Property Setter formula
                    sb.Append(" Public Sub " & ElementName & "_" & PropertyName & "(DisplayObject as Object)" & vbCrLf)
                    sb.Append("     With DisplayObject" & vbCrLf)
                Else
                    'Other formula property
                    sb.Append(" Public Function " & ElementName & "_" & PropertyName & " as ")
                End If
            End If
            If PropertyName <> "PropertySetter" Then
                ' The return type is widened: integer types other than Integer become Int64,
                ' Single becomes Double, and DateTime becomes Object. For example, an Int32
                ' formula for element Total and property Value yields "Public Function Total_Value
                ' as Int64".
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
                ElseIf DataType Is GetType(System.TimeSpan) Then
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
            ' The formula text is inserted verbatim as the entire body of the method.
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
    ''' Walks the same segments as WriteSegmentPropertyCode, but emits summary-field functions
    ''' instead.
    ''' </summary>
    Private Sub WriteSegmentFieldCode(ByVal Segment As SegmentBase)
        'Synopsis : Write out all of segment level code

        If TypeOf Segment Is InsightReport Then
            WriteAreaFieldCode(CType(Segment, InsightReport).PageHeader)
            WriteAreaFieldCode(CType(Segment, InsightReport).PageFooter)
        End If
        WriteAreaFieldCode(Segment.Header)
        WriteAreaFieldCode(Segment.Footer)
        If Segment.Details.Count <> 0 Then
            WriteAreaFieldCode(Segment.Details(0))
        End If
        For Each band As Band In Segment.ChildBands
            WriteSegmentFieldCode(band)
        Next
    End Sub

    Private Sub WriteAreaFieldCode(ByVal Area As AreaBase)
        'Synopsis : Write out all area level code
        For Each sa As SubArea In Area.SubAreas
            For Each ao As DisplayObject In sa.DisplayObjects
                ' Only summary fields produce code here; every other display object type is
                ' ignored.
                Select Case ao.DisplayObjectType
                    Case DisplayObjectTypeEnum.SummaryField
                        Dim sf As SummaryField
                        sf = ao
                        sb.Append(" Public Function " & ao.Name & " as Double" & vbCrLf)
                        ' The primary report calls its own document reference. Subreports call it
                        ' through the property named after the primary report, which Compile's
                        ' linking loop sets. Compile never assigns __ReportDocumentClassInstance,
                        ' so it has to be set before any summary function runs.
                        If Area.Report.isReport Then
                            sb.Append("     Return __ReportDocumentClassInstance.SummaryFieldCallBack(__CurBand,""" & ao.Name & """)" & vbCrLf)
                        Else
                            sb.Append("     Return " & Area.Report.PrimaryReport.Name & ".__ReportDocumentClassInstance.SummaryFieldCallBack(__CurBand,""" & ao.Name & """)" & vbCrLf)
                        End If
                        sb.Append(" End Function" & vbCrLf)
                        sb.Append(vbCrLf)
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Unlike WriteFormula, the return type here is the declared type's full name with no widening.
    ''' The substitution matches on report name and field key only.
    ''' </summary>
    Private Sub WriteFormulaFieldCode(ByVal Report As InsightReportBase)
        'Synopsis : All formula fields need to be compiled once the 
        'dataset can be read in since they could contain summaries or other
        'references to the dataset
        For Each lkey As String In Report.FormulaFieldDefinitions.Keys
            Dim ffd As FormulaFieldDefinition = Report.FormulaFieldDefinitions.Item(lkey)
            Dim dtype As System.Type = ffd.DataType
            Dim formula As String = ffd.Formula
            ' The tested formula replaces a formula field when the report name and field key match
            ' the values set by TestFormula.
            If m_ReportName = Report.Name And m_ElementName = lkey Then
                dtype = m_DataType
                formula = m_FormulaText
            End If
            sb.Append(" Public Function " & lkey & " as " & dtype.ToString & vbCrLf)
            sb.Append("     " & formula & vbCrLf)
            sb.Append(" End Function" & vbCrLf)
            sb.Append(vbCrLf)
        Next
    End Sub

    ''' <summary>
    ''' Adds subreports depth-first, so nested subreports follow their parent in ReportList. Each
    ''' subreport's own bands are searched in turn.
    ''' </summary>
    Private Sub FindSubReports(ByVal Segment As SegmentBase)
        'Synopsis : Find all subreports and add to list

        If TypeOf Segment Is InsightReport Then
            FindSubReport(CType(Segment, InsightReport).PageHeader)
            FindSubReport(CType(Segment, InsightReport).PageFooter)
        End If
        FindSubReport(Segment.Header)
        FindSubReport(Segment.Footer)
        If Segment.Details.Count <> 0 Then
            FindSubReport(Segment.Details(0))
        End If
        For Each band As Band In Segment.ChildBands
            FindSubReports(band)
        Next
    End Sub

    Private Sub FindSubReport(ByVal Area As AreaBase)
        'Synopsis : Find all subreports and add to list

        For Each sa As SubArea In Area.SubAreas
            For Each ao As DisplayObject In sa.DisplayObjects
                Select Case ao.DisplayObjectType
                    Case DisplayObjectTypeEnum.SubReport
                        Dim sr As SubReport
                        sr = ao
                        ' Recursing into the subreport right after adding it collects any
                        ' subreports nested inside it.
                        ReportList.Add(sr.InsightSubReport)
                        FindSubReports(sr.InsightSubReport)
                End Select
            Next
        Next
    End Sub
End Class
