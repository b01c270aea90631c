Imports System.IO

''' <summary>
''' Runs a mail merge in Microsoft Word for a table of records: writes the records to a merge data
''' file (DataSourceFileName), then opens Word through automation to create a new letter
''' (optionally from a base template), edit a saved letter, or merge a saved letter into a new
''' document. Each job ends with Completed, or Failed with the reason; the jobs run on the
''' caller's worker thread.
''' </summary>
Public Class ManageWord

    Public Event Completed()
    Public Event Failed(ByVal errMsg As String)

    ' Word's constants for the merge steps used below.
    Private Const wdFormLetters As Integer = 0
    Private Const wdSendToNewDocument As Integer = 0

    Private m_DataSourceFileName As String = ""

    ''' <summary>
    ''' The records to merge, one row per letter; the column names are the merge fields.
    ''' </summary>
    Public Property DataSource As DataTable

    ''' <summary>
    ''' A Word template a new letter starts from; "" starts from a blank document.
    ''' </summary>
    Public Property BaseTemplateLocation As String = ""

    ''' <summary>
    ''' The saved letter to edit or merge.
    ''' </summary>
    Public Property TemplateLocation As String = ""

    ''' <summary>
    ''' Extra merge fields, the same for every record (added as columns to the data file).
    ''' </summary>
    Public Property ExtendedProperties As Dictionary(Of String, Object)

    ''' <summary>
    ''' The communication details of the records being merged.
    ''' </summary>
    Public Property ComInfo As CommunicationInfo

    ''' <summary>
    ''' The merge data file the last job wrote; the caller deletes it when done.
    ''' </summary>
    Public ReadOnly Property DataSourceFileName As String
        Get
            Return m_DataSourceFileName
        End Get
    End Property

    ''' <summary>
    ''' Opens a new letter in Word, from BaseTemplateLocation when one is given, with the records
    ''' attached as its merge data.
    ''' </summary>
    Public Sub CreateTemplate()
        Try
            WriteDataSource()
            Dim WordApp As Object = CreateObject("Word.Application")
            Dim Doc As Object
            If BaseTemplateLocation <> "" Then
                Doc = WordApp.Documents.Add(BaseTemplateLocation)
            Else
                Doc = WordApp.Documents.Add()
            End If
            AttachDataSource(Doc)
            WordApp.Visible = True
            RaiseEvent Completed()
        Catch ex As Exception
            RaiseEvent Failed(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the saved letter at TemplateLocation in Word with the records attached.
    ''' </summary>
    Public Sub EditTemplate()
        Try
            WriteDataSource()
            Dim WordApp As Object = CreateObject("Word.Application")
            Dim Doc As Object = WordApp.Documents.Open(TemplateLocation)
            AttachDataSource(Doc)
            WordApp.Visible = True
            RaiseEvent Completed()
        Catch ex As Exception
            RaiseEvent Failed(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Merges the saved letter at TemplateLocation with the records into a new document, shown in
    ''' Word; the letter itself is closed unchanged.
    ''' </summary>
    Public Sub MergeLetter()
        Try
            WriteDataSource()
            Dim WordApp As Object = CreateObject("Word.Application")
            Dim Doc As Object = WordApp.Documents.Open(TemplateLocation)
            AttachDataSource(Doc)
            Doc.MailMerge.Destination = wdSendToNewDocument
            Doc.MailMerge.Execute(False)
            Doc.Close(False)
            WordApp.Visible = True
            RaiseEvent Completed()
        Catch ex As Exception
            RaiseEvent Failed(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Merges a letter held as a stream (a stored document of a menu item): it is saved to a file
    ''' in the temp folder, with TemplateLocation's extension, and merged from there.
    ''' </summary>
    Public Sub MergeLetter(Template As Stream)
        If Template Is Nothing Then
            MergeLetter()
            Return
        End If
        Dim Extension = Path.GetExtension(TemplateLocation)
        If String.IsNullOrEmpty(Extension) Then Extension = ".doc"
        Dim FileName = Path.Combine(Path.GetTempPath(), String.Format("TortenixLetter_{0}{1}", Guid.NewGuid().ToString("N"), Extension))
        If Template.CanSeek Then Template.Position = 0
        Using File As New FileStream(FileName, FileMode.Create, FileAccess.Write)
            Template.CopyTo(File)
        End Using
        TemplateLocation = FileName
        MergeLetter()
    End Sub

    Private Sub AttachDataSource(Doc As Object)
        Doc.MailMerge.MainDocumentType = wdFormLetters
        Doc.MailMerge.OpenDataSource(m_DataSourceFileName)
    End Sub

    ''' <summary>
    ''' Writes DataSource and ExtendedProperties as a tab-separated file with a header row of field
    ''' names, in the temp folder. Tabs and line breaks inside values become spaces.
    ''' </summary>
    Private Sub WriteDataSource()
        m_DataSourceFileName = Path.Combine(Path.GetTempPath(), String.Format("TortenixMerge_{0}.txt", Guid.NewGuid().ToString("N")))
        Dim Fields As New List(Of String)
        If DataSource IsNot Nothing Then
            For Each Column As DataColumn In DataSource.Columns
                Fields.Add(Column.ColumnName)
            Next
        End If
        If ExtendedProperties IsNot Nothing Then Fields.AddRange(ExtendedProperties.Keys)

        Using Writer As New StreamWriter(m_DataSourceFileName, False, System.Text.Encoding.Unicode)
            Writer.WriteLine(String.Join(vbTab, Fields.Select(AddressOf CleanValue)))
            If DataSource IsNot Nothing Then
                For Each Row As DataRow In DataSource.Rows
                    Dim Values As New List(Of String)
                    For Each Column As DataColumn In DataSource.Columns
                        Values.Add(CleanValue(If(Row.IsNull(Column), "", Row(Column).ToString())))
                    Next
                    If ExtendedProperties IsNot Nothing Then
                        For Each Value As Object In ExtendedProperties.Values
                            Values.Add(CleanValue(If(Value Is Nothing, "", Value.ToString())))
                        Next
                    End If
                    Writer.WriteLine(String.Join(vbTab, Values))
                Next
            End If
        End Using
    End Sub

    Private Shared Function CleanValue(Value As String) As String
        Return Value.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function
End Class
