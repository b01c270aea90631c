' Lists teachers as contacts in a grid and exports the accepted ones to a CSV file that the user
' picks. The constructor loads the teacher lookup into m_ZendevioContactList and binds that list
' to the grid. StartProcess later reads the same list to build the file. The export stops at the
' first accepted contact that is missing a first name, last name or email. It then shows that
' message and writes nothing.
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Text

Public Class frmZendevio
#Region "Override Methods"

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Zendevio"

    End Sub
#End Region

    Class ZendevioContact
        Property UserType As String
        Property Gender As String
        Property FirstName As String
        Property LastName As String
        Property Email As String
        Property Accepted As Boolean
    End Class

    ''' <summary>
    ''' Filled once in the constructor and read in order by StartProcess, so the file rows follow
    ''' the order of the lookup.
    ''' </summary>
    Public m_ZendevioContactList As List(Of ZendevioContact) = New List(Of ZendevioContact)
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim tpList As New List(Of DataObject.dtoTeacherLookup)
        Using Teacher As New Tortenix.Dashboard.Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            tpList = Teacher.TeacherLookup(False)
        End Using

        For Each tp As DataObject.dtoTeacherLookup In tpList
            Dim sc As New ZendevioContact
            sc.UserType = "Teacher"
            sc.FirstName = tp.FirstName
            sc.LastName = tp.LastName
            ' A missing email becomes an empty string, which the export later rejects for an
            ' accepted contact.
            sc.Email = IIf(tp.Email Is Nothing, "", tp.Email)
            sc.Gender = tp.Gender
            ' Every teacher starts out accepted, so all of them are exported unless Accepted is
            ' cleared.
            sc.Accepted = True
            m_ZendevioContactList.Add(sc)

        Next

        bsZendevioContact.DataSource = m_ZendevioContactList
        dgZendevioContact.DataBind()
    End Sub
    Public Overrides Function StartProcess() As Boolean
        Dim iCount As Integer = 0
        SaveFileDialog.Filter = "csv files (*.csv)|*.csv"

        ' If the dialog is cancelled, no file is written and the function still returns True.
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim goodToContinue As Boolean = True
            Dim missingData As String = ""

            'Output File.
            Dim sb As StringBuilder = New StringBuilder()

            'Add column headers.
            sb.AppendLine("First Name, Last Name, Email, Gender")


            For Each sc In m_ZendevioContactList

                ' Contacts whose Accepted is False are skipped and are not validated.
                If sc.Accepted Then

                    ' The checks run in the order first name, last name, email. Only the first
                    ' missing field of the first failing contact is reported.
                    If sc.FirstName.Length = 0 Then
                        missingData = "First Name is Required"
                        goodToContinue = False
                        Exit For
                    End If

                    If sc.LastName.Length = 0 Then
                        missingData = "Last Name is Required"
                        goodToContinue = False
                        Exit For
                    End If

                    If sc.Email.Length = 0 Then
                        missingData = "Email Address is Required"
                        goodToContinue = False
                        Exit For
                    End If

                    ' Fields follow the header order. A field holding a comma, quote or line break
                    ' is quoted; the rest are written as they are.
                    sb.Append(ExternalSync.CsvField(sc.FirstName))
                    sb.Append(",")
                    sb.Append(ExternalSync.CsvField(sc.LastName))
                    sb.Append(",")
                    sb.Append(ExternalSync.CsvField(sc.Email))
                    sb.Append(",")
                    sb.Append(ExternalSync.CsvField(sc.Gender))
                    sb.AppendLine("")
                End If

            Next
            ' On a failure the whole built text is discarded, so no partial file is written.
            If goodToContinue = False Then
                CoreV4.CoreFunctions.ShowErrorMessage(missingData, "Zendevio")
                Return False

            Else
                'Save
                Using outfile As New StreamWriter(SaveFileDialog.FileName)
                    ' The file is only created here, after every accepted contact has passed
                    ' validation.
                    outfile.Write(sb.ToString())
                    outfile.Flush()

                End Using

            End If
        End If

        Return True
    End Function
End Class
