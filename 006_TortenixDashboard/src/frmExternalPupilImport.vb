' Imports pupil records from a comma-separated file into the external pupil table, either
' replacing all stored rows or merging rows by UPID. StartProcess drives the work: ImportData
' reads the file into rows of strings, and HeaderValidation matches the first row's column names
' to tblExternalPupil properties. Each later row becomes a tblExternalPupil through reflection and
' is gathered in m_ExternalPupilList. That list is then written through the Pupil class in batches
' of 100, with UpdateStatusBar reporting progress along the way. ProcessComplete turns a Boolean
' result into a success or failure message.
Imports System.Reflection

Public Class frmExternalPupilImport

    ''' <summary>
    ''' Compared with optImportType.Value: Insert (1) clears the stored external pupils before
    ''' adding the file's rows, and any other value takes the merge-by-UPID path.
    ''' </summary>
    Private Enum ImportType
        Insert = 1
        Update = 2
    End Enum

    ''' <summary>
    ''' Selects the message text UpdateStatusBar writes; Completed also resets the progress bar to
    ''' 0.
    ''' </summary>
    Public Enum ImportStage
        LoadingData = 1
        RemoveData = 2
        InsertData = 3
        AlterData = 4
        Completed = 5
    End Enum


    ''' <summary>
    ''' Only copies the chosen path into txtImportFile; StartProcess checks that the file exists
    ''' before reading it.
    ''' </summary>
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtImportFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Holds the rows built from the file; StartProcess replaces it at the start of each run, so
    ''' rows from a previous run never carry over.
    ''' </summary>
    Private m_ExternalPupilList As New List(Of DataObject.Models.tblExternalPupil)
    ''' <summary>
    ''' Returns False without writing anything when the path is blank or missing, or when header
    ''' validation fails, and True after the writes finish. A malformed line or an unparseable date
    ''' throws out of this method before any data is removed or written.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        ' Validate Process Step to make sure we have some data for this step before proceeding...
        If txtImportFile.Text = "" Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select the file to import", "Validate Next Step")
            Return False
        End If

        If System.IO.File.Exists(txtImportFile.Text) = False Then
            CoreV4.CoreFunctions.ShowErrorMessage("The selected file does not exist.", "Validate Next Step")
            Return False
        End If


        Dim DataList As List(Of List(Of String)) = ImportData(txtImportFile.Text)

        m_ExternalPupilList = New List(Of DataObject.Models.tblExternalPupil)

        Dim RecordPos As Integer = 0

        Dim CurrentHeaders As New Headers

        ' The ethnic group lookup is read once here, so every row can resolve its EthnicGroup text
        ' to an ID without another query.
        Dim EthnicGroupList As New List(Of DataObject.dtoEthnicGroupLookup)
        Using YearGroupClass As New EthnicGroup(CoreV4.Common.ConnectionKey)
            EthnicGroupList = YearGroupClass.EthnicGroupLookup(False)
        End Using

        For Each ImportRecord In DataList
            ' The first row is the header row. It is checked here; a failed check stops the import
            ' at the first data row, or after the loop when the file has no data rows.
            If RecordPos = 0 Then
                CurrentHeaders = HeaderValidation(ImportRecord)
            Else
                If CurrentHeaders.HeadersValidated = False Then
                    CoreV4.CoreFunctions.ShowErrorMessage("Not all headers have validated, please correct these issues and try again", "External Pupil Import")
                    Return False
                End If

                Dim CurrentExternalPupil As New DataObject.Models.tblExternalPupil
                CurrentExternalPupil.DateCreated = Now
                ' HeadersList holds only headers that matched a property, and data rows are
                ' reached only when every header matched, so a header's position in HeadersList
                ' equals its column index. IndexOf returns the first match, so a repeated header
                ' reads the first such column each time.
                For Each HeaderItem In CurrentHeaders.HeadersList
                    ' Get the Property Info from tblExternalPupil for this header
                    Dim PropertyDetails As PropertyInfo = GetType(DataObject.Models.tblExternalPupil).GetProperty(HeaderItem)
                    ' Get the CurrentValue
                    Dim PupilValue As String = ImportRecord(CurrentHeaders.HeadersList.IndexOf(HeaderItem)).Trim
                    ' The target property's type decides the conversion. Nullable dates go through
                    ' CDate, which follows the current culture and throws on text it cannot parse;
                    ' blank cells become Nothing.
                    Dim Ptype As Type = PropertyDetails.PropertyType
                    Select Case Ptype
                        Case GetType(Nullable(Of DateTime))
                            ' Handle DOBs
                            If PupilValue <> "" Then
                                ' If NOT BLANK then we can get the Date object to set the value in the Pupil object
                                PropertyDetails.SetValue(CurrentExternalPupil, CDate(PupilValue), Nothing)
                            Else
                                PropertyDetails.SetValue(CurrentExternalPupil, Nothing, Nothing)
                            End If
                        ' Only an exact, case-sensitive "Y" or "N" after trimming sets a value;
                        ' "y", "Yes" or a blank cell leave the property Nothing.
                        Case GetType(Nullable(Of Boolean))
                            If PupilValue = "Y" Then
                                PropertyDetails.SetValue(CurrentExternalPupil, True, Nothing)
                            ElseIf PupilValue = "N" Then
                                PropertyDetails.SetValue(CurrentExternalPupil, False, Nothing)
                            Else
                                PropertyDetails.SetValue(CurrentExternalPupil, Nothing, Nothing)
                            End If
                        ' Among Guid properties only EthnicGroup is filled; any other nullable
                        ' Guid column keeps its default. Descriptions are compared trimmed and
                        ' lower-cased, so " Other " matches "other". Text with no match takes the
                        ' ID of the lookup's first entry rather than Nothing.
                        Case GetType(Nullable(Of Guid))
                            If HeaderItem = "EthnicGroup" Then
                                Dim Value = EthnicGroupList.Where(Function(O) O.RecordDsc.Trim.ToLower = PupilValue.ToLower).FirstOrDefault
                                Dim CBoxValue As Guid? = Nothing
                                If Value Is Nothing Then
                                    CBoxValue = EthnicGroupList.FirstOrDefault.ID
                                Else
                                    CBoxValue = Value.ID
                                End If
                                PropertyDetails.SetValue(CurrentExternalPupil, CBoxValue, Nothing)

                            End If
                        ' All remaining property types receive the trimmed text as it stands,
                        ' which suits String properties.
                        Case Else
                            PropertyDetails.SetValue(CurrentExternalPupil, PupilValue, Nothing)
                    End Select
                Next
                m_ExternalPupilList.Add(CurrentExternalPupil)
            End If
            ' RecordPos counts the header row too, so DataList.Count is the right total. With 250
            ' lines the bar shows 100/250, 200/250 and 250/250.
            RecordPos += 1
            If RecordPos Mod 100 = 0 OrElse RecordPos = DataList.Count Then
                UpdateStatusBar(ImportStage.LoadingData, RecordPos, DataList.Count)
            End If
        Next

        ' Covers a file holding only a header row, where the loop never reached the per-row check.
        If CurrentHeaders.HeadersValidated = False Then Return False

        Using ClassExternalPupil As New Pupil(CoreV4.Common.ConnectionKey)
            ' Insert mode deletes the stored external pupils first, then sends the new rows in
            ' slices of 100 through UpdateExternalPupils.
            If optImportType.Value = ImportType.Insert Then
                UpdateStatusBar(ImportStage.RemoveData, 1, 1)
                ClassExternalPupil.RemoveExternalPupils(UpdateContext)
                Dim BatchNo As Integer = 100
                ' With 250 rows, RowPos takes 0, 100 and 200, sending 100, 100 and 50 rows,
                ' because Skip and Take clamp the last slice. The status shows each slice's
                ' starting row: 0/250, 100/250 and 200/250.
                For RowPos As Integer = 0 To m_ExternalPupilList.Count - 1 Step BatchNo
                    ClassExternalPupil.UpdateExternalPupils(UpdateContext, m_ExternalPupilList.Skip(RowPos).Take(BatchNo).ToList)
                    If m_ExternalPupilList.Count > RowPos Then
                        UpdateStatusBar(ImportStage.InsertData, RowPos, m_ExternalPupilList.Count)
                    Else
                        UpdateStatusBar(ImportStage.InsertData, m_ExternalPupilList.Count - 1, m_ExternalPupilList.Count)
                    End If
                Next
                ' The final figure is Count - 1 of Count, for example 249/250; a file with no data
                ' rows has none.
                If m_ExternalPupilList.Count > 0 Then UpdateStatusBar(ImportStage.InsertData, m_ExternalPupilList.Count - 1, m_ExternalPupilList.Count)
            Else

                ' Update mode handles each slice of 100 by fetching the stored pupils whose UPID
                ' appears in the slice, overwriting the matches field by field, and writing them
                ' together with the unmatched file rows.
                Dim BatchNo As Integer = 100
                For RowPos As Integer = 0 To m_ExternalPupilList.Count - 1 Step BatchNo
                    Dim CurrentvalueList As List(Of DataObject.Models.tblExternalPupil) = m_ExternalPupilList.Skip(RowPos).Take(BatchNo).ToList

                    Dim RetrievedPupilData As List(Of DataObject.Models.tblExternalPupil) = ClassExternalPupil.GetExternalPupilByUPIDList(CurrentvalueList.Select(Function(Item) Item.UPID).ToList())

                    ' Iterates a copy because matched rows are removed from CurrentvalueList
                    ' inside the loop; removing items from the list being enumerated would throw.
                    For Each NewExternalPupilData In CurrentvalueList.ToList
                        ' UPIDs are compared case-insensitively, so "ab12" in the file matches a
                        ' stored "AB12". The stored UPID itself is kept, while DateCreated is
                        ' reset to now.
                        Dim CaseExternalPupil As DataObject.Models.tblExternalPupil = RetrievedPupilData.FirstOrDefault(Function(O) O.UPID.ToLower = NewExternalPupilData.UPID.ToLower)
                        If CaseExternalPupil Is Nothing Then Continue For

                        ' Removing the matched row leaves CurrentvalueList holding only file rows
                        ' with no stored counterpart.
                        CurrentvalueList.Remove(NewExternalPupilData)

                        CaseExternalPupil.AddressLine1 = NewExternalPupilData.AddressLine1
                        CaseExternalPupil.AddressLine2 = NewExternalPupilData.AddressLine2
                        CaseExternalPupil.Country = NewExternalPupilData.Country
                        CaseExternalPupil.County = NewExternalPupilData.County
                        CaseExternalPupil.CurrentSchoolStartDate = NewExternalPupilData.CurrentSchoolStartDate
                        CaseExternalPupil.CurrentSchoolStartDFENo = NewExternalPupilData.CurrentSchoolStartDFENo
                        CaseExternalPupil.DOB = NewExternalPupilData.DOB
                        CaseExternalPupil.EthnicGroup = NewExternalPupilData.EthnicGroup
                        CaseExternalPupil.FirstName = NewExternalPupilData.FirstName
                        CaseExternalPupil.FreeSchoolMeals = NewExternalPupilData.FreeSchoolMeals
                        CaseExternalPupil.Gender = NewExternalPupilData.Gender
                        CaseExternalPupil.LastName = NewExternalPupilData.LastName
                        CaseExternalPupil.LookedAfterChild = NewExternalPupilData.LookedAfterChild
                        CaseExternalPupil.MiddleName = NewExternalPupilData.MiddleName
                        CaseExternalPupil.ParentBusinessTelNo = NewExternalPupilData.ParentBusinessTelNo
                        CaseExternalPupil.ParentEmailAddress = NewExternalPupilData.ParentEmailAddress
                        CaseExternalPupil.ParentFirstName = NewExternalPupilData.ParentFirstName
                        CaseExternalPupil.ParentHomeTelNo = NewExternalPupilData.ParentHomeTelNo
                        CaseExternalPupil.ParentLastName = NewExternalPupilData.ParentLastName
                        CaseExternalPupil.ParentMiddleName = NewExternalPupilData.ParentMiddleName
                        CaseExternalPupil.ParentMobileTelNo = NewExternalPupilData.ParentMobileTelNo
                        CaseExternalPupil.ParentTitle = NewExternalPupilData.ParentTitle
                        CaseExternalPupil.Postcode = NewExternalPupilData.Postcode
                        CaseExternalPupil.SEN = NewExternalPupilData.SEN
                        CaseExternalPupil.Town = NewExternalPupilData.Town
                        CaseExternalPupil.DateCreated = Now

                    Next

                    ' The slice written is every retrieved record, now overwritten, followed by
                    ' the file rows left unmatched, so both go through one UpdateExternalPupils
                    ' call.
                    Dim UpdateList As New List(Of DataObject.Models.tblExternalPupil)(RetrievedPupilData)
                    UpdateList.AddRange(CurrentvalueList)
                    ClassExternalPupil.UpdateExternalPupils(UpdateContext, UpdateList)

                    ' Reports the slice's starting row, as in insert mode, so 250 rows show 0/250,
                    ' 100/250 and 200/250.
                    UpdateStatusBar(ImportStage.AlterData, RowPos, m_ExternalPupilList.Count)

                Next
            End If
        End Using

        UpdateStatusBar(ImportStage.Completed, 1, 1)
        Return True

    End Function

    ''' <summary>
    ''' Shows a success message when result is True and a failure message otherwise.
    ''' </summary>
    Public Overrides Sub ProcessComplete(result As Boolean)
        If result = True Then
            CoreV4.CoreFunctions.ShowMessage("Import Successful", "Import External Pupils")
        Else
            CoreV4.CoreFunctions.ShowMessage("Import Failed", "Import External Pupils")
        End If
    End Sub

    ''' <summary>
    ''' Opens the file named in txtImportFile.Text with TextFieldParser as comma-delimited fields,
    ''' where by default a quoted field may contain commas. Each line becomes a list of strings, and
    ''' lines may have differing field counts. A malformed line raises MalformedLineException, which
    ''' is rethrown unchanged.
    ''' </summary>
    Function ImportData(ByVal path As String) As List(Of List(Of String))
        Dim CurrentDataList As New List(Of List(Of String))
        Using Parser = New Microsoft.VisualBasic.FileIO.TextFieldParser(txtImportFile.Text)
            Parser.TextFieldType = FileIO.FieldType.Delimited
            Parser.SetDelimiters(",")
            While Parser.EndOfData = False
                Dim s() As String = Nothing
                Try
                    s = Parser.ReadFields
                Catch
                    ' Has come unstuck....
                    Throw
                End Try

                CurrentDataList.Add(s.ToList)

            End While
        End Using
        Return CurrentDataList
    End Function


    ''' <summary>
    ''' Each header must equal a tblExternalPupil property name exactly, case included. A failing
    ''' header shows its own error, sets HeadersValidated to False and is left out of HeadersList,
    ''' so three bad headers give three separate messages.
    ''' </summary>
    Function HeaderValidation(ByVal HeaderData As List(Of String)) As Headers
        Dim CurrentHeaders As New Headers
        For Each CurrentHeader In HeaderData
            Dim Header = CurrentHeader
            Dim Properties = From _Property In GetType(DataObject.Models.tblExternalPupil).GetProperties
                     Where _Property.Name = Header
                     Select _Property.Name

            If Properties.ToList.Count = 0 Then
                CoreV4.CoreFunctions.ShowErrorMessage($"Header {Header} do not match the required specification, please resolve this issue before running this process", "External Pupil Import")
                CurrentHeaders.HeadersValidated = False
            Else
                CurrentHeaders.HeadersList.Add(Header)
            End If
        Next
        Return CurrentHeaders
    End Function

    ''' <summary>
    ''' Percent is CurrentValue over MaximumValue times 100, so 50 of 200 gives 25.
    ''' Application.DoEvents processes pending window messages so the status bar repaints during the
    ''' long loops in StartProcess.
    ''' </summary>
    Sub UpdateStatusBar(ByVal ImportStage As Dashboard.frmExternalPupilImport.ImportStage, CurrentValue As Integer, MaximumValue As Integer)
        If ImportStage = frmExternalPupilImport.ImportStage.LoadingData Then
            StatusBar.Panels("Message").Text = $"Loading Data {CurrentValue.ToString}/{MaximumValue.ToString}"
            StatusBar.Panels("Progress").ProgressBarInfo.Value = CurrentValue / MaximumValue * 100
            Application.DoEvents()
        End If
        If ImportStage = frmExternalPupilImport.ImportStage.RemoveData Then
            StatusBar.Panels("Message").Text = $"Removing Current External Pupils {CurrentValue.ToString}/{MaximumValue.ToString}"
            StatusBar.Panels("Progress").ProgressBarInfo.Value = CurrentValue / MaximumValue * 100
            Application.DoEvents()
        End If
        If ImportStage = frmExternalPupilImport.ImportStage.InsertData Then
            StatusBar.Panels("Message").Text = $"Inserting New External Pupils {CurrentValue.ToString}/{MaximumValue.ToString}"
            StatusBar.Panels("Progress").ProgressBarInfo.Value = CurrentValue / MaximumValue * 100
            Application.DoEvents()
        End If
        If ImportStage = frmExternalPupilImport.ImportStage.AlterData Then
            StatusBar.Panels("Message").Text = $"Updating Current External Pupils {CurrentValue.ToString}/{MaximumValue.ToString}"
            StatusBar.Panels("Progress").ProgressBarInfo.Value = CurrentValue / MaximumValue * 100
            Application.DoEvents()
        End If
        ' Completed ignores the two counts and empties the bar.
        If ImportStage = frmExternalPupilImport.ImportStage.Completed Then
            StatusBar.Panels("Message").Text = $"Import Complete"
            StatusBar.Panels("Progress").ProgressBarInfo.Value = 0
            Application.DoEvents()
        End If
    End Sub
End Class
